' Draws two tabular result sheets for a penetration test from module-level globals, and saves
' either sheet as a JPEG. One sheet shows the shear modulus in four columns and the other the
' undrained cohesion in five. Both sheets use the same layout: a gradient header band, a row of
' column titles, a depth column on the left scaled from gs_risz, and one result column per method
' whose body is drawn by the DisegnaGrafico* helpers. Which helper draws a column depends on two
' things: a flag saying whether that method was computed, and a second flag or array entry saying
' whether the soil suits it. The globals must be filled before drawing; when gs_numris is zero or
' less, a single "Calcoli non eseguiti" banner replaces the depth and result columns.
Imports System.Math
Imports System.Drawing.Imaging
Imports IS_MideVanBase
Imports IS_Esterni
Imports IS_Risorse
Imports IS_Geotecnica
Imports DalreZa.Module1

Partial Public Module ModuloDisegna

#Region "Grafici Spt"

#Region "Grafici Spt G"
    ''' <summary>
    ''' Lays out and draws the modulus sheet inside rf on any Graphics, so the same code serves
    ''' screen painting and SalvaDisegnoSptG. Rectangles are computed first, then the header,
    ''' titles, depth labels and the four result columns are drawn in that order. Every GDI object
    ''' created here is disposed on both the empty-result branch and the normal branch.
    ''' </summary>
    Public Sub DisegnaSptG(ByVal g As Graphics, _
                               ByVal rf As Rectangle)

        Dim brush As Brush
        ' bf and pendis live for the whole routine and are disposed inside each branch of the
        ' gs_numris test, not at the end.
        Dim bf As Brush = New SolidBrush(Color.DarkBlue)
        Dim font As Font
        Dim i As Integer
        Dim pen As Pen
        Dim pendis As Pen = New Pen(Color.DarkBlue)

        Dim rtitolo As Rectangle
        Dim rtgrafico, rtescluso As RectangleF
        Dim stringform As StringFormat

        Dim rtxtg1, rtxtg2, rtxtg3, rtxtg4 As Rectangle
        Dim hpix_spat As Single

        Dim rx As Rectangle
        Dim r_res, rquote, rg1, rg2, rg3, rg4, rp1 As Rectangle


        '*********************************************************************************************

        rx = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 8)
        ' The title cell takes one seventh of the header width, and the four method columns share
        ' the rest in quarters. The divisions produce Double values that are rounded to Integer,
        ' so with rx.Width 1000 the title cell is 143 wide and each column is 857/4 = 214.25,
        ' rounded to 214; the row then ends at 999 and leaves a one-pixel gap at the right.
        rtitolo = New Rectangle(rx.X, rx.Bottom + 10, rx.Width / 7, rf.Height / 12)
        rg1 = New Rectangle(rtitolo.Right, rtitolo.Top, (rx.Width - rtitolo.Width) / 4, rtitolo.Height)
        rg2 = New Rectangle(rg1.Right, rtitolo.Top, (rx.Width - rtitolo.Width) / 4, rtitolo.Height)
        rg3 = New Rectangle(rg2.Right, rtitolo.Top, (rx.Width - rtitolo.Width) / 4, rtitolo.Height)
        rg4 = New Rectangle(rg3.Right, rtitolo.Top, (rx.Width - rtitolo.Width) / 4, rtitolo.Height)
        ' The depth column and each result body start just under the title row and stop 10 px
        ' above rf's bottom, matching the 10 px margin on the other sides.
        rquote = New Rectangle(rtitolo.X, rtitolo.Bottom, rtitolo.Width, rf.Bottom - 10 - rtitolo.Bottom)
        rtxtg1 = New Rectangle(rg1.X, rg1.Bottom, rg1.Width, rf.Bottom - 10 - rg1.Bottom)
        rtxtg2 = New Rectangle(rg2.X, rg2.Bottom, rg2.Width, rf.Bottom - 10 - rg2.Bottom)
        rtxtg3 = New Rectangle(rg3.X, rg3.Bottom, rg3.Width, rf.Bottom - 10 - rg3.Bottom)
        rtxtg4 = New Rectangle(rg4.X, rg4.Bottom, rg4.Width, rf.Bottom - 10 - rg4.Bottom)

        ' LineLimit makes DrawString lay out only whole lines, so a label that is too tall for its
        ' cell loses its last lines instead of showing them cut in half.
        stringform = New StringFormat(StringFormatFlags.LineLimit)

        '*********************************************************************************************

        pen = New Pen(Color.Black, 2)

        ' The gradient is built on rx itself, so the colour runs diagonally from the header's
        ' top-left to its bottom-right corner whatever the sheet size.
        brush = New System.Drawing.Drawing2D.LinearGradientBrush(rx, _
                                                                 Color.FromArgb(255, 137, 172, 228), _
                                                                 Color.White, _
                                                                 System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brush, rx)
        brush.Dispose()


        ' The header font is sized in pixels at a fifth of the header height, so the text scales
        ' with the bitmap or control size.
        font = New Font("Times new roman", rx.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)

        stringform.Alignment = StringAlignment.Center
        stringform.LineAlignment = StringAlignment.Center

        rtgrafico = New RectangleF(rx.X, rx.Y, rx.Width, rx.Height)

        ' The header is only written for the spt and dp test types; for any other gs_punpro value
        ' the band stays empty apart from its gradient and border.
        If (gs_punpro = TipoProva.spt) Then
            g.DrawString("Risultati Modulo di Taglio per la prova S.P.T. " + umis_tens_scritta, font, bf, rtgrafico, stringform)
        Else
            If (gs_punpro = TipoProva.dp) Then
                g.DrawString("Risultati Modulo di Taglio per la prova D.P. " + umis_tens_scritta, font, bf, rtgrafico, stringform)
            End If
        End If

        font.Dispose()
        g.DrawRectangle(pen, rx)

        font = New Font("Times new roman", rtitolo.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)
        pen.Dispose()
        pen = New Pen(Color.Black, 2)

        ' rtgrafico still holds the header rectangle here, so the demo notice is drawn
        ' bottom-centred inside the header band in the smaller title font.
        If (g_dp.DemoAttiva) Then
            stringform.Alignment = StringAlignment.Center
            stringform.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rtgrafico, stringform)
        End If

        ' Alignment is reset because the demo branch changed LineAlignment to Far, and the title
        ' cells need vertically centred text.
        stringform.Alignment = StringAlignment.Center
        stringform.LineAlignment = StringAlignment.Center

        rtgrafico = New RectangleF(rtitolo.X, rtitolo.Y, rtitolo.Width, rtitolo.Height)
        g.DrawString("Quote", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rtitolo)

        rtgrafico = New RectangleF(rg1.X, rg1.Y, rg1.Width, rg1.Height)
        g.DrawString("Otha & Goto", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rg1)

        rtgrafico = New RectangleF(rg2.X, rg2.Y, rg2.Width, rg2.Height)
        g.DrawString("Ohsaki & Iwasaki", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rg2)

        rtgrafico = New RectangleF(rg3.X, rg3.Y, rg3.Width, rg3.Height)
        g.DrawString("Crespellani & Vannucchi", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rg3)

        rtgrafico = New RectangleF(rg4.X, rg4.Y, rg4.Width, rg4.Height)
        g.DrawString("Media", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rg4)

        ' With no results, one red message box 200 px tall and as wide as the header replaces the
        ' depth and result columns. The routine then disposes its objects and skips all scaling,
        ' which would otherwise index gs_risz(-1).
        If (gs_numris <= 0) Then
            rtgrafico = New RectangleF(rtitolo.X, rtitolo.Bottom, rx.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rtgrafico, stringform)
            g.DrawRectangle(pen, Rectangle.Round(rtgrafico))
            font.Dispose()
            pen.Dispose()
            bf.Dispose()
            pendis.Dispose()

        Else

            font.Dispose()
            pen.Dispose()

            ' This is the number of pixels per depth unit. The span runs from the first to the
            ' last depth plus one step, so the last row keeps a full step of height. For example,
            ' with depths 0 down to -3.0 in steps of 0.3 and rquote 660 px high, the span is 3.3,
            ' giving 200 px per unit and 60 px per row.
            hpix_spat = (rquote.Height) / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)

            ' The depth labels use a fixed 15 px font, unlike the header and titles, so they do
            ' not grow with the sheet.
            font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

            stringform.Alignment = StringAlignment.Center
            stringform.LineAlignment = StringAlignment.Near

            ' In this mode every depth gets its own label cell. A cell's top is its distance below
            ' gs_risz(0), and its height is the gap to the next depth; for the last depth, which
            ' has no next value, the height is one gs_pascal step.
            If gs_pundov = TipoOrizz.cpass Then
                For i = 0 To gs_numris - 1

                    If i <> gs_numris - 1 Then
                        rtgrafico = New RectangleF(rquote.Left, _
                                                   rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                   rquote.Width, _
                                                   (gs_risz(i) - gs_risz(i + 1)) * hpix_spat)
                    Else

                        rtgrafico = New RectangleF(rquote.Left, _
                                                   rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                   rquote.Width, gs_pascal * hpix_spat)

                    End If

                    ' N2 gives two decimals with group separators in the current culture, so the
                    ' decimal mark follows the machine's settings.
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bf, rtgrafico, stringform)

                    ' A line on each cell's bottom edge marks the boundary between depth rows
                    ' across the depth column only.
                    g.DrawLine(pendis, rtgrafico.Left, rtgrafico.Bottom, rtgrafico.Right, rtgrafico.Bottom)
                Next i

            ElseIf gs_pundov = 1 Then
                If gs_pascal > 0.5 Then
                    For i = 0 To gs_numris - 1

                        If i <> gs_numris - 1 Then
                            rtgrafico = New RectangleF(rquote.Left, _
                                                       rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                       rquote.Width, _
                                                       (gs_risz(i) - gs_risz(i + 1)) * hpix_spat)
                        Else

                            rtgrafico = New RectangleF(rquote.Left, _
                                                       rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                       rquote.Width, _
                                                       gs_pascal * hpix_spat)

                        End If

                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), _
                                                   font, bf, _
                                                   rtgrafico, stringform)

                        g.DrawLine(pendis, rtgrafico.Left, rtgrafico.Bottom, rtgrafico.Right, rtgrafico.Bottom)

                    Next i

                ElseIf (gs_pascal > 0.1 And gs_pascal <= 0.5) Then

                    ' Only indexes 0, 4, 8 and so on are labelled, and each cell is meant to cover
                    ' the four rows up to the next label. For i = 0 the cell reaches gs_risz(4),
                    ' or reaches one step past the last depth when fewer than five rows exist.
                    For i = 0 To gs_numris - 1
                        If i Mod 4 = 0 Then
                            If i = 0 Then
                                rtgrafico = New RectangleF(rquote.Left, _
                                                           rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                           rquote.Width, _
                                                           ((gs_risz(i) - If(i + 4 < gs_numris, gs_risz(i + 4), gs_risz(gs_numris - 1) - gs_pascal)) * hpix_spat))
                            Else
                                ' For labelled rows after the first, the height is gs_risz(i-3) -
                                ' gs_risz(i+1). With evenly spaced depths this is four steps; for
                                ' example, a step of 0.25 gives 1.0, and the cell starts at row i.
                                ' A labelled last row gets a single step, like the last row in the
                                ' other modes.
                                If (i <> gs_numris - 1) Then
                                    rtgrafico = New RectangleF(rquote.Left, _
                                                               rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                               rquote.Width, _
                                                               ((gs_risz(i - 3) - gs_risz(i + 1)) * hpix_spat))
                                Else

                                    rtgrafico = New RectangleF(rquote.Left, _
                                                               rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                               rquote.Width, _
                                                               gs_pascal * hpix_spat)

                                End If
                            End If

                            g.DrawString(String.Format("{0:N2}", gs_risz(i)), _
                                           font, bf, _
                                           rtgrafico, stringform)

                            g.DrawLine(pendis, rtgrafico.Left, rtgrafico.Bottom, rtgrafico.Right, rtgrafico.Bottom)

                        End If

                    Next i
                ElseIf gs_pascal = 0.1 Then
                    ' This is the same scheme with every fifth row labelled. The first cell
                    ' reaches gs_risz(5) or the end of the data, and later cells span gs_risz(i-4)
                    ' - gs_risz(i+1), which is five evenly spaced steps.
                    For i = 0 To gs_numris - 1
                        If i Mod 5 = 0 Then
                            If i = 0 Then
                                rtgrafico = New RectangleF(rquote.Left, _
                                                           rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                           rquote.Width, _
                                                           ((gs_risz(i) - If(i + 5 < gs_numris, gs_risz(i + 5), gs_risz(gs_numris - 1) - gs_pascal)) * hpix_spat))
                            Else
                                If (i <> gs_numris - 1) Then
                                    rtgrafico = New RectangleF(rquote.Left, _
                                                               rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                               rquote.Width, _
                                                               ((gs_risz(i - 4) - gs_risz(i + 1)) * hpix_spat))
                                Else
                                    rtgrafico = New RectangleF(rquote.Left, _
                                                               rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                               rquote.Width, _
                                                               gs_pascal * hpix_spat)


                                End If

                            End If

                            g.DrawString(String.Format("{0:N2}", gs_risz(i)), _
                                           font, bf, _
                                           rtgrafico, stringform)

                            g.DrawLine(pendis, rtgrafico.Left, rtgrafico.Bottom, rtgrafico.Right, rtgrafico.Bottom)

                        End If
                    Next i
                End If

            End If
            ' pen was disposed before the depth labels were drawn, so a new one is needed for the
            ' column borders that follow.
            font.Dispose()
            pen = New Pen(Color.Black, 2)

            g.DrawRectangle(pen, rquote)



            ' Each method column goes through the same three-way choice. If the method was not
            ' computed, DisegnaGraficoNonDisponibile is used. If it was computed but its
            ' suitability flag is false, DisegnaGraficoNoSabbia is used. Otherwise the result
            ' array is drawn with that column's colour. The border is drawn after the content so
            ' the content does not cover it.
            If gs_spt_g_othagoto Then
                If (gs_spt_gothago_sisab) Then
                    DisegnaGrafico(gs_risspt_g_othagoto, rtxtg1, g, Color.FromArgb(255, 1, 70, 107))
                Else
                    DisegnaGraficoNoSabbia(rtxtg1, g)
                End If
            Else
                DisegnaGraficoNonDisponibile(rtxtg1, g)
            End If

            g.DrawRectangle(pen, rtxtg1)

            If gs_spt_g_ohsaiwas Then
                If (gs_spt_gohsaiw_sisab) Then
                    DisegnaGrafico(gs_risspt_g_ohsaiwas, rtxtg2, g, Color.FromArgb(255, 2, 131, 200))
                Else
                    DisegnaGraficoNoSabbia(rtxtg2, g)
                End If
            Else
                DisegnaGraficoNonDisponibile(rtxtg2, g)
            End If

            g.DrawRectangle(pen, rtxtg2)

            If gs_spt_g_crespvan Then
                If (gs_spt_gcrespv_sisab) Then
                    DisegnaGrafico(gs_risspt_g_crespvan, rtxtg3, g, Color.FromArgb(255, 3, 165, 252))
                Else
                    DisegnaGraficoNoSabbia(rtxtg3, g)
                End If
            Else
                DisegnaGraficoNonDisponibile(rtxtg3, g)
            End If
            g.DrawRectangle(pen, rtxtg3)

            ' The average column is unavailable only when all three methods are off, and shows the
            ' NoSabbia placeholder only when all three suitability flags are false. Any other mix
            ' draws gs_risspt_g_medio. This includes a case where the only true suitability flag
            ' belongs to a method that is switched off.
            If gs_spt_g_othagoto = False And gs_spt_g_ohsaiwas = False And gs_spt_g_crespvan = False Then
                DisegnaGraficoNonDisponibile(rtxtg4, g)
            Else
                If (gs_spt_gothago_sisab = False And gs_spt_gohsaiw_sisab = False And gs_spt_gcrespv_sisab = False) Then
                    DisegnaGraficoNoSabbia(rtxtg4, g)
                Else
                    DisegnaGrafico(gs_risspt_g_medio, rtxtg4, g, Color.FromArgb(255, 83, 193, 253))
                End If

            End If
            g.DrawRectangle(pen, rtxtg4)

            ' These are the normal-branch counterparts of the disposals in the empty-result
            ' branch; stringform is shared by both branches and is released after the If.
            bf.Dispose()
            pendis.Dispose()
            pen.Dispose()

        End If
        stringform.Dispose()

    End Sub

    ''' <summary>
    ''' Renders the modulus sheet off screen at lar by alt pixels and writes it to nf as a JPEG. The
    ''' white clear is needed because a new Bitmap starts transparent, and JPEG has no alpha channel
    ''' to keep that. The sheet fills the whole bitmap, so DisegnaSptG's 10 px margins become the
    ''' image border.
    ''' </summary>
    Public Sub SalvaDisegnoSptG(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bm As Bitmap
        Dim g As Graphics
        Dim r As Rectangle

        bm = New Bitmap(lar, alt)
        g = Graphics.FromImage(bm)
        ' Finally releases the Graphics and the Bitmap even when drawing or saving throws, and any
        ' exception still reaches the caller. Both objects are created before the Try, so a
        ' failure there leaves nothing to release.
        Try
            g.Clear(Color.White)
            r = New Rectangle(0, 0, bm.Width, bm.Height)
            DisegnaSptG(g, r)
            bm.Save(nf, ImageFormat.Jpeg)
        Finally
            g.Dispose()
            bm.Dispose()
        End Try

    End Sub

#End Region

#Region "Grafici Coesione"
    ''' <summary>
    ''' Draws the undrained-cohesion sheet with the same layout and depth-label logic as
    ''' DisegnaSptG, but with four method columns plus an average. The column bodies are drawn with
    ''' DisegnaGraficoDouble and DisegnaGraficoNoArgilla, and suitability comes from the per-method
    ''' array gs_spt_siargilla instead of separate flags.
    ''' </summary>
    Public Sub DisegnaSptCu(ByVal g As Graphics, _
                               ByVal rf As Rectangle)

        Dim brush As Brush
        Dim bf As Brush = New SolidBrush(Color.DarkBlue)
        Dim font As Font
        Dim i As Integer
        Dim pen As Pen
        Dim pendis As Pen = New Pen(Color.DarkBlue)

        Dim rtitolo As Rectangle
        Dim rtgrafico, rtescluso As RectangleF
        Dim stringform As StringFormat

        Dim rtxtg1, rtxtg2, rtxtg3, rtxtg4, rtxtg5 As Rectangle
        Dim hpix_spat As Single
        Dim rx As Rectangle
        Dim r_res, rquote, rg1, rg2, rg3, rg4, rg5, rp1 As Rectangle

        '*********************************************************************************************

        rx = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 8)
        ' The title cell is one eighth of the header width and the five columns share the rest;
        ' with rx.Width 1000 this gives 125 for the title and exactly 175 for each column, so no
        ' rounding gap appears.
        rtitolo = New Rectangle(rx.X, rx.Bottom + 10, rx.Width / 8, rf.Height / 12)
        rg1 = New Rectangle(rtitolo.Right, rtitolo.Top, (rx.Width - rtitolo.Width) / 5, rtitolo.Height)
        rg2 = New Rectangle(rg1.Right, rtitolo.Top, (rx.Width - rtitolo.Width) / 5, rtitolo.Height)
        rg3 = New Rectangle(rg2.Right, rtitolo.Top, (rx.Width - rtitolo.Width) / 5, rtitolo.Height)
        rg4 = New Rectangle(rg3.Right, rtitolo.Top, (rx.Width - rtitolo.Width) / 5, rtitolo.Height)
        rg5 = New Rectangle(rg4.Right, rtitolo.Top, (rx.Width - rtitolo.Width) / 5, rtitolo.Height)

        rquote = New Rectangle(rtitolo.X, rtitolo.Bottom, rtitolo.Width, rf.Bottom - 10 - rtitolo.Bottom)
        rtxtg1 = New Rectangle(rg1.X, rg1.Bottom, rg1.Width, rf.Bottom - 10 - rg1.Bottom)
        rtxtg2 = New Rectangle(rg2.X, rg2.Bottom, rg2.Width, rf.Bottom - 10 - rg2.Bottom)
        rtxtg3 = New Rectangle(rg3.X, rg3.Bottom, rg3.Width, rf.Bottom - 10 - rg3.Bottom)
        rtxtg4 = New Rectangle(rg4.X, rg4.Bottom, rg4.Width, rf.Bottom - 10 - rg4.Bottom)
        rtxtg5 = New Rectangle(rg5.X, rg5.Bottom, rg5.Width, rf.Bottom - 10 - rg5.Bottom)
        ' LineLimit again keeps long column titles from showing half-drawn lines in the short
        ' title cells.
        stringform = New StringFormat(StringFormatFlags.LineLimit)

        '*********************************************************************************************

        pen = New Pen(Color.Black, 2)

        brush = New System.Drawing.Drawing2D.LinearGradientBrush(rx, _
                                                                 Color.FromArgb(255, 137, 172, 228), _
                                                                 Color.White, _
                                                                 System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brush, rx)
        brush.Dispose()


        ' The divisor is 5.5 rather than 5, giving slightly smaller text, so the header and the
        ' narrower five-column titles fit their cells.
        font = New Font("Times new roman", rx.Height / 5.5, FontStyle.Regular, GraphicsUnit.Pixel)

        stringform.Alignment = StringAlignment.Center
        stringform.LineAlignment = StringAlignment.Center

        rtgrafico = New RectangleF(rx.X, rx.Y, rx.Width, rx.Height)

        ' As on the modulus sheet, test types other than spt and dp leave the header without a
        ' caption.
        If (gs_punpro = TipoProva.spt) Then
            g.DrawString("Risultati Coesione non Drenata per la prova S.P.T. " + umis_tens_scritta, font, bf, rtgrafico, stringform)
        Else
            If (gs_punpro = TipoProva.dp) Then
                g.DrawString("Risultati Coesione non Drenata per la prova D.P. " + umis_tens_scritta, font, bf, rtgrafico, stringform)
            End If
        End If

        font.Dispose()
        g.DrawRectangle(pen, rx)

        font = New Font("Times new roman", rtitolo.Height / 5.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pen.Dispose()
        pen = New Pen(Color.Black, 2)

        ' The demo notice reuses the header rectangle still held in rtgrafico and draws
        ' bottom-aligned, so the alignment is reset straight after.
        If (g_dp.DemoAttiva) Then
            stringform.Alignment = StringAlignment.Center
            stringform.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rtgrafico, stringform)
        End If

        stringform.Alignment = StringAlignment.Center
        stringform.LineAlignment = StringAlignment.Center

        rtgrafico = New RectangleF(rtitolo.X, rtitolo.Y, rtitolo.Width, rtitolo.Height)
        g.DrawString("Quote", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rtitolo)

        rtgrafico = New RectangleF(rg1.X, rg1.Y, rg1.Width, rg1.Height)
        g.DrawString("Terzaghi & Peck", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rg1)

        rtgrafico = New RectangleF(rg2.X, rg2.Y, rg2.Width, rg2.Height)
        g.DrawString("DM-7", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rg2)

        rtgrafico = New RectangleF(rg3.X, rg3.Y, rg3.Width, rg3.Height)
        g.DrawString("Sanglerat", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rg3)

        rtgrafico = New RectangleF(rg4.X, rg4.Y, rg4.Width, rg4.Height)
        g.DrawString("Shioi & Fukuni", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rg4)

        rtgrafico = New RectangleF(rg5.X, rg5.Y, rg5.Width, rg5.Height)
        g.DrawString("Media", font, bf, rtgrafico, stringform)
        g.DrawRectangle(pen, rg5)
        ' Without results, the red banner replaces everything below the title row, and all scaling
        ' and indexing of gs_risz is skipped.
        If (gs_numris <= 0) Then
            rtgrafico = New RectangleF(rtitolo.X, rtitolo.Bottom, rx.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rtgrafico, stringform)
            g.DrawRectangle(pen, Rectangle.Round(rtgrafico))
            font.Dispose()
            pen.Dispose()
            bf.Dispose()
            pendis.Dispose()

        Else

            font.Dispose()
            pen.Dispose()

            ' Pixels per depth unit, computed as in DisegnaSptG: the depth span plus one gs_pascal
            ' step, so the final row is one step tall.
            hpix_spat = (rquote.Height) / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)

            font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

            stringform.Alignment = StringAlignment.Center
            stringform.LineAlignment = StringAlignment.Near

            ' Every depth is labelled in this mode, with cell height equal to the gap to the next
            ' depth, or one step for the last depth.
            If gs_pundov = TipoOrizz.cpass Then
                For i = 0 To gs_numris - 1

                    If i <> gs_numris - 1 Then
                        rtgrafico = New RectangleF(rquote.Left, _
                                                   rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                   rquote.Width, _
                                                   (gs_risz(i) - gs_risz(i + 1)) * hpix_spat)
                    Else

                        rtgrafico = New RectangleF(rquote.Left, _
                                                   rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                   rquote.Width, gs_pascal * hpix_spat)

                    End If

                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bf, rtgrafico, stringform)

                    g.DrawLine(pendis, rtgrafico.Left, rtgrafico.Bottom, rtgrafico.Right, rtgrafico.Bottom)
                Next i

            ElseIf gs_pundov = 1 Then
                If gs_pascal > 0.5 Then
                    For i = 0 To gs_numris - 1

                        If i <> gs_numris - 1 Then
                            rtgrafico = New RectangleF(rquote.Left, _
                                                       rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                       rquote.Width, _
                                                       (gs_risz(i) - gs_risz(i + 1)) * hpix_spat)
                        Else

                            rtgrafico = New RectangleF(rquote.Left, _
                                                       rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                       rquote.Width, _
                                                       gs_pascal * hpix_spat)

                        End If

                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), _
                                                   font, bf, _
                                                   rtgrafico, stringform)

                        g.DrawLine(pendis, rtgrafico.Left, rtgrafico.Bottom, rtgrafico.Right, rtgrafico.Bottom)

                    Next i

                ElseIf (gs_pascal > 0.1 And gs_pascal <= 0.5) Then

                    For i = 0 To gs_numris - 1
                        If i Mod 4 = 0 Then
                            If i = 0 Then
                                rtgrafico = New RectangleF(rquote.Left, _
                                                           rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                           rquote.Width, _
                                                           ((gs_risz(i) - If(i + 4 < gs_numris, gs_risz(i + 4), gs_risz(gs_numris - 1) - gs_pascal)) * hpix_spat))
                            Else
                                ' With uniform spacing, gs_risz(i-3) - gs_risz(i+1) is four steps,
                                ' so each labelled cell reaches down to the next labelled row.
                                If (i <> gs_numris - 1) Then
                                    rtgrafico = New RectangleF(rquote.Left, _
                                                               rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                               rquote.Width, _
                                                               ((gs_risz(i - 3) - gs_risz(i + 1)) * hpix_spat))
                                Else

                                    rtgrafico = New RectangleF(rquote.Left, _
                                                               rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                               rquote.Width, _
                                                               gs_pascal * hpix_spat)

                                End If
                            End If

                            g.DrawString(String.Format("{0:N2}", gs_risz(i)), _
                                           font, bf, _
                                           rtgrafico, stringform)

                            g.DrawLine(pendis, rtgrafico.Left, rtgrafico.Bottom, rtgrafico.Right, rtgrafico.Bottom)

                        End If

                    Next i
                ElseIf gs_pascal = 0.1 Then
                    For i = 0 To gs_numris - 1
                        If i Mod 5 = 0 Then
                            If i = 0 Then
                                rtgrafico = New RectangleF(rquote.Left, _
                                                           rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                           rquote.Width, _
                                                           ((gs_risz(i) - If(i + 5 < gs_numris, gs_risz(i + 5), gs_risz(gs_numris - 1) - gs_pascal)) * hpix_spat))
                            Else
                                ' gs_risz(i-4) - gs_risz(i+1) spans five evenly spaced steps,
                                ' matching the every-fifth-row labelling.
                                If (i <> gs_numris - 1) Then
                                    rtgrafico = New RectangleF(rquote.Left, _
                                                               rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                               rquote.Width, _
                                                               ((gs_risz(i - 4) - gs_risz(i + 1)) * hpix_spat))
                                Else
                                    rtgrafico = New RectangleF(rquote.Left, _
                                                               rquote.Top + ((gs_risz(0) - gs_risz(i)) * hpix_spat), _
                                                               rquote.Width, _
                                                               gs_pascal * hpix_spat)


                                End If

                            End If

                            g.DrawString(String.Format("{0:N2}", gs_risz(i)), _
                                           font, bf, _
                                           rtgrafico, stringform)

                            g.DrawLine(pendis, rtgrafico.Left, rtgrafico.Bottom, rtgrafico.Right, rtgrafico.Bottom)

                        End If
                    Next i
                End If

            End If
            font.Dispose()
            ' A new pen replaces the one disposed before the depth labels, for the depth-column
            ' and result borders.
            pen = New Pen(Color.Black, 2)

            g.DrawRectangle(pen, rquote)

            ' gs_spt_siargilla indexes 0 to 3 pair with the four method columns in left-to-right
            ' order. A computed method whose entry is false shows the DisegnaGraficoNoArgilla
            ' placeholder instead of its values.
            If gs_spt_cu_terpeck Then
                If (gs_spt_siargilla(0)) Then
                    DisegnaGraficoDouble(gs_risspt_cu_terpeck, rtxtg1, g, Color.FromArgb(255, 148, 21, 232))
                Else
                    DisegnaGraficoNoArgilla(rtxtg1, g)

                End If
            Else
                DisegnaGraficoNonDisponibile(rtxtg1, g)
            End If

            g.DrawRectangle(pen, rtxtg1)

            If gs_spt_cu_dm7 Then
                If (gs_spt_siargilla(1)) Then
                    DisegnaGraficoDouble(gs_risspt_cu_dm7, rtxtg2, g, Color.FromArgb(255, 190, 53, 236))
                Else
                    DisegnaGraficoNoArgilla(rtxtg2, g)

                End If
            Else
                DisegnaGraficoNonDisponibile(rtxtg2, g)
            End If

            g.DrawRectangle(pen, rtxtg2)

            If gs_spt_cu_sanglerat Then
                If (gs_spt_siargilla(2)) Then
                    DisegnaGraficoDouble(gs_risspt_cu_sanglerat, rtxtg3, g, Color.FromArgb(255, 240, 21, 240))
                Else
                    DisegnaGraficoNoArgilla(rtxtg3, g)

                End If
            Else
                DisegnaGraficoNonDisponibile(rtxtg3, g)
            End If
            g.DrawRectangle(pen, rtxtg3)

            If gs_spt_cu_shioifu Then
                If (gs_spt_siargilla(3)) Then
                    DisegnaGraficoDouble(gs_risspt_cu_shioifu, rtxtg4, g, Color.FromArgb(255, 252, 133, 231))
                Else
                    DisegnaGraficoNoArgilla(rtxtg4, g)

                End If
            Else
                DisegnaGraficoNonDisponibile(rtxtg4, g)
            End If
            g.DrawRectangle(pen, rtxtg4)

            ' The average column reads as unavailable only if no method ran, and as the NoArgilla
            ' placeholder only if all four array entries are false. In every other case
            ' gs_risspt_cu_medio is drawn, whichever methods contributed.
            If gs_spt_cu_terpeck = False And gs_spt_cu_dm7 = False And gs_spt_cu_sanglerat = False And _
                gs_spt_cu_shioifu = False Then
                DisegnaGraficoNonDisponibile(rtxtg5, g)
            Else
                If (gs_spt_siargilla(0) = False And gs_spt_siargilla(1) = False And gs_spt_siargilla(2) = False And _
                    gs_spt_siargilla(3) = False) Then
                    DisegnaGraficoNoArgilla(rtxtg5, g)
                Else

                    DisegnaGraficoDouble(gs_risspt_cu_medio, rtxtg5, g, Color.FromArgb(255, 253, 170, 238))

                End If

            End If
            g.DrawRectangle(pen, rtxtg5)

            ' These disposals happen on the normal branch only; the empty-result branch released
            ' the same objects before the Else.
            bf.Dispose()
            pendis.Dispose()
            pen.Dispose()

        End If
        stringform.Dispose()

    End Sub

    ''' <summary>
    ''' Works like SalvaDisegnoSptG for the cohesion sheet: a white lar by alt bitmap, the sheet
    ''' drawn edge to edge, then a JPEG saved to nf. The Graphics and Bitmap are released in Finally
    ''' even when the save throws.
    ''' </summary>
    Public Sub SalvaDisegnoSptCu(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bm As Bitmap
        Dim g As Graphics
        Dim r As Rectangle

        bm = New Bitmap(lar, alt)
        g = Graphics.FromImage(bm)
        Try
            g.Clear(Color.White)
            r = New Rectangle(0, 0, bm.Width, bm.Height)
            DisegnaSptCu(g, r)
            bm.Save(nf, ImageFormat.Jpeg)
        Finally
            g.Dispose()
            bm.Dispose()
        End Try

    End Sub

#End Region

#End Region

End Module

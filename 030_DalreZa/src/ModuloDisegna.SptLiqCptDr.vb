' Renders two results tables into a caller-supplied rectangle of a Graphics surface: liquefaction
' potential per method for S.P.T./D.P. tests, and relative density per method for C.P.T. tests.
' Each drawing routine lays out a gradient title band, a row of column headers and matching body
' columns. It writes depth labels scaled from gs_risz and gs_pascal, then hands each method column
' to a DisegnaGrafico* helper chosen by module-level flags. All data comes from shared gs_* state
' that must be filled before drawing, and with gs_numris at zero or below only a warning is drawn.
' The Salva* routines run the drawing routines on an off-screen bitmap and save it as JPEG.
Imports System.Drawing.Drawing2D
Imports IS_MideVanBase
Imports IS_Esterni
Imports IS_MideVanCond03

Partial Public Module ModuloDisegna
#Region "Disegna Grafici"
#Region "Potenziale di Liquefazione"
    ''' <summary>
    ''' Draws the liquefaction table. Layout example for rf of 1000×800: the title is 980×100 at
    ''' (10,10), the depth column below it is 140 wide and 67 tall, and each of the five result
    ''' columns gets CInt(840/5) = 168 px. Each body rectangle runs from its header's bottom down to
    ''' rf.Bottom − 10. CInt rounds every division, so the last column can end a few pixels off the
    ''' title's right edge.
    ''' </summary>
    Public Sub DisegnaSptLiq(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim brush_hatch_diag_dark As Brush
        ' brush_scritta and pen_linee_separa live for the whole routine and are released on both
        ' exit paths, the early return and the normal end.
        Dim brush_scritta As Brush = New SolidBrush(Color.DarkBlue)
        Dim font_scritta As Font
        Dim i As Integer
        Dim pen As Pen
        Dim pen_linee_separa As Pen = New Pen(Color.DarkBlue)
        Dim rectstring As RectangleF
        '
        ' titolo
        '
        Dim rect_titolo As Rectangle = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, CInt(rf.Height / 8))
        '
        ' quote
        '
        Dim rect_quote As Rectangle = New Rectangle(rect_titolo.X, rect_titolo.Bottom + 10, CInt(rect_titolo.Width / 7), CInt(rf.Height / 12))
        '
        ' Seed & Idriss
        '
        Dim rect_seed_idriss As Rectangle = New Rectangle(rect_quote.Right, rect_quote.Top, CInt((rect_titolo.Width - rect_quote.Width) / 5), rect_quote.Height)
        '
        ' Iwasaki & al.
        '
        Dim rect_iwasaki_al As Rectangle = New Rectangle(rect_seed_idriss.Right, rect_quote.Top, CInt((rect_titolo.Width - rect_quote.Width) / 5), rect_quote.Height)
        '
        ' Seed & al.
        '
        Dim rect_seed_al As Rectangle = New Rectangle(rect_iwasaki_al.Right, rect_quote.Top, CInt((rect_titolo.Width - rect_quote.Width) / 5), rect_quote.Height)
        '
        ' Tokimatsu & Yoshimi
        '
        Dim rect_tokimatsu_yoshimi As Rectangle = New Rectangle(rect_seed_al.Right, rect_quote.Top, CInt((rect_titolo.Width - rect_quote.Width) / 5), rect_quote.Height)
        '
        ' Media
        '
        Dim rect_media As Rectangle = New Rectangle(rect_tokimatsu_yoshimi.Right, rect_quote.Top, CInt((rect_titolo.Width - rect_quote.Width) / 5), rect_quote.Height)
        '
        ' quote
        '
        Dim rect_quote_finale As Rectangle = New Rectangle(rect_quote.X, rect_quote.Bottom, rect_quote.Width, rf.Bottom - 10 - rect_quote.Bottom)
        '
        ' Seed & Idriss
        '
        Dim rect_seed_idriss_finale As Rectangle = New Rectangle(rect_seed_idriss.X, rect_seed_idriss.Bottom, rect_seed_idriss.Width, rf.Bottom - 10 - rect_seed_idriss.Bottom)
        '
        ' Iwasaki & al.
        '
        Dim rect_iwasaki_al_finale As Rectangle = New Rectangle(rect_iwasaki_al.X, rect_iwasaki_al.Bottom, rect_iwasaki_al.Width, rf.Bottom - 10 - rect_iwasaki_al.Bottom)
        '
        ' Seed & al.
        '
        Dim rect_seed_al_finale As Rectangle = New Rectangle(rect_seed_al.X, rect_seed_al.Bottom, rect_seed_al.Width, rf.Bottom - 10 - rect_seed_al.Bottom)
        '
        ' Tokimatsu & Yoshimi
        '
        Dim rect_tokimatsu_yoshimi_finale As Rectangle = New Rectangle(rect_tokimatsu_yoshimi.X, rect_tokimatsu_yoshimi.Bottom, rect_tokimatsu_yoshimi.Width, rf.Bottom - 10 - rect_tokimatsu_yoshimi.Bottom)
        '
        ' Media
        '
        Dim rect_media_finale As Rectangle = New Rectangle(rect_media.X, rect_media.Bottom, rect_media.Width, rf.Bottom - 10 - rect_media.Bottom)
        '
        ' grafici
        '
        Dim scala_grafico As Single
        ' LineLimit makes DrawString show only lines that fit whole in the layout rectangle, so a
        ' label too tall for a short row is dropped rather than cut in half.
        Dim sf As StringFormat = New StringFormat(StringFormatFlags.LineLimit)
        pen = New Pen(Color.Black, 2)
        ' Fills the title band with a diagonal gradient from a fixed ARGB colour to white; the
        ' brush serves only this fill, so it is disposed right after.
        brush_hatch_diag_dark = New LinearGradientBrush(rect_titolo, Color.FromArgb(CType(255, Byte), CType(137, Byte), CType(172, Byte), CType(228, Byte)), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brush_hatch_diag_dark, rect_titolo)
        brush_hatch_diag_dark.Dispose()
        '
        ' titolo
        '
        font_scritta = New Font("Times new roman", CSng(rect_titolo.Height / 5), FontStyle.Regular, GraphicsUnit.Pixel)
        ' Both alignments are centred, so the title sits in the middle of its band.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rectstring = New RectangleF(rect_titolo.X, rect_titolo.Y, rect_titolo.Width, rect_titolo.Height)
        ' Only these two test types get a title text; any other gs_punpro value leaves the band
        ' with just its gradient and border.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Potenziale di Liquefazione per la prova S.P.T. [-]", font_scritta, brush_scritta, rectstring, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Potenziale di Liquefazione per la prova D.P. [-]", font_scritta, brush_scritta, rectstring, sf)
        End If
        font_scritta.Dispose()
        g.DrawRectangle(pen, rect_titolo)
        '
        ' intestazioni colonne
        '
        font_scritta = New Font("Times new roman", CSng(rect_quote.Height / 5), FontStyle.Regular, GraphicsUnit.Pixel)
        pen.Dispose()
        pen = New Pen(Color.Black, 2)
        ' rectstring still holds the title band here, so the demo notice is drawn along the bottom
        ' of that band in the smaller header font; this must run before rectstring is moved onto
        ' the header cells.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font_scritta, Brushes.Red, rectstring, sf)
        End If
        ' Restores centred vertical alignment, which the demo branch switched to Far, before the
        ' header captions are written.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rectstring = New RectangleF(rect_quote.X, rect_quote.Y, rect_quote.Width, rect_quote.Height)
        g.DrawString("Quote", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_quote)
        '
        ' Seed & Idriss
        '
        rectstring = New RectangleF(rect_seed_idriss.X, rect_seed_idriss.Y, rect_seed_idriss.Width, rect_seed_idriss.Height)
        g.DrawString("Seed & Idriss", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_seed_idriss)
        '
        ' Iwasaki & al.
        '
        rectstring = New RectangleF(rect_iwasaki_al.X, rect_iwasaki_al.Y, rect_iwasaki_al.Width, rect_iwasaki_al.Height)
        g.DrawString("Iwasaki & al.", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_iwasaki_al)
        '
        ' Seed & al.
        '
        rectstring = New RectangleF(rect_seed_al.X, rect_seed_al.Y, rect_seed_al.Width, rect_seed_al.Height)
        g.DrawString("Seed & al.", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_seed_al)
        '
        ' Tokimatsu & Yoshimi
        '
        rectstring = New RectangleF(rect_tokimatsu_yoshimi.X, rect_tokimatsu_yoshimi.Y, rect_tokimatsu_yoshimi.Width, rect_tokimatsu_yoshimi.Height)
        g.DrawString("Tokimatsu & Yoshimi", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_tokimatsu_yoshimi)
        '
        ' Media
        '
        rectstring = New RectangleF(rect_media.X, rect_media.Y, rect_media.Width, rect_media.Height)
        g.DrawString("Media", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_media)
        '
        ' calcoli non eseguiti
        '
        If gs_numris <= 0 Then
            rectstring = New RectangleF(rect_quote.X, rect_quote.Bottom, rect_titolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", font_scritta, Brushes.Red, rectstring, sf)
            g.DrawRectangle(pen, Rectangle.Round(rectstring))
            font_scritta.Dispose()
            pen.Dispose()
            brush_scritta.Dispose()
            pen_linee_separa.Dispose()
            sf.Dispose()
            Return
        End If
        font_scritta.Dispose()
        pen.Dispose()
        ' Pixels per depth unit: body height over the span from first to last depth plus one
        ' gs_pascal step for the last row. Example: gs_risz = 10.0, 9.5, 9.0, 8.5, gs_pascal = 0.5
        ' and a 400 px body give 400 / (10.0 − 8.5 + 0.5) = 200 px per unit.
        scala_grafico = CSng(rect_quote_finale.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal))
        ' Depth labels use a fixed 15 px font whatever the size of the drawing.
        font_scritta = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        ' Labels are pinned to the top of their row so the value lines up with the row's upper
        ' edge.
        sf.LineAlignment = StringAlignment.Near
        ' In the TipoOrizz.cpass mode every reading gets its own row and label.
        If gs_pundov = TipoOrizz.cpass Then
            For i = 0 To gs_numris - 1
                If i <> gs_numris - 1 Then
                    ' Row i starts at its distance below the first depth and is as tall as the gap
                    ' to the next depth; in the example, i = 1 starts 0.5 × 200 = 100 px below the
                    ' top and is 100 px tall.
                    rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, (gs_risz(i) - gs_risz(i + 1)) * scala_grafico)
                Else
                    ' The last reading has no next depth, so its row is one gs_pascal step tall;
                    ' in the example i = 3 starts at 300 px and ends at 400 px, the bottom of the
                    ' body.
                    rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, gs_pascal * scala_grafico)
                End If
                ' N2 prints the depth with two decimals in the current culture's number format.
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), font_scritta, brush_scritta, rectstring, sf)
                ' A thin separator under each labelled row marks where the next label begins.
                g.DrawLine(pen_linee_separa, rectstring.Left, rectstring.Bottom, rectstring.Right, rectstring.Bottom)
            Next
        ElseIf gs_pundov = 1 Then
            ' Steps over 0.5 are large enough for one label per reading, drawn exactly as in the
            ' first branch.
            If gs_pascal > 0.5 Then
                For i = 0 To gs_numris - 1
                    If i <> gs_numris - 1 Then
                        rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, (gs_risz(i) - gs_risz(i + 1)) * scala_grafico)
                    Else
                        rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, gs_pascal * scala_grafico)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), font_scritta, brush_scritta, rectstring, sf)
                    g.DrawLine(pen_linee_separa, rectstring.Left, rectstring.Bottom, rectstring.Right, rectstring.Bottom)
                Next
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                ' For steps in (0.1, 0.5] only every fourth reading is labelled, and each labelled
                ' row is drawn four steps tall.
                For i = 0 To gs_numris - 1
                    If i Mod 4 = 0 Then
                        If i = 0 Then
                            ' The first row reaches down to reading 4. The If operator evaluates
                            ' only the chosen branch, so with four readings or fewer gs_risz(4) is
                            ' never read and the row takes the whole body height.
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, If(gs_numris > 4, (gs_risz(i) - gs_risz(i + 4)) * scala_grafico, rect_quote_finale.Height))
                        ElseIf i <> gs_numris - 1 Then
                            ' From reading i − 3 to i + 1 is four steps, which with evenly spaced
                            ' depths equals the height of four rows; e.g. with gs_pascal = 0.25 at
                            ' i = 4 the row is 4 × 0.25 = 1.0 depth unit, 200 px at the example
                            ' scale.
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * scala_grafico)
                        Else
                            ' Reached only when the last reading's index is a multiple of four; it
                            ' then gets a single step like the last row in the other branches.
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, gs_pascal * scala_grafico)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font_scritta, brush_scritta, rectstring, sf)
                        g.DrawLine(pen_linee_separa, rectstring.Left, rectstring.Bottom, rectstring.Right, rectstring.Bottom)
                    End If
                Next
            ElseIf gs_pascal = 0.1 Then
                For i = 0 To gs_numris - 1
                    If i Mod 5 = 0 Then
                        If i = 0 Then
                            ' Same guard as the four-step case: with five readings or fewer, index
                            ' i + 5 is not evaluated and the first row fills the body.
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, If(gs_numris > 5, (gs_risz(i) - gs_risz(i + 5)) * scala_grafico, rect_quote_finale.Height))
                        ElseIf i <> gs_numris - 1 Then
                            ' From reading i − 4 to i + 1 is five steps, matching the spacing
                            ' between labels; with step 0.1 at i = 5 the row is 0.5 depth units
                            ' tall.
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * scala_grafico)
                        Else
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, gs_pascal * scala_grafico)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font_scritta, brush_scritta, rectstring, sf)
                        g.DrawLine(pen_linee_separa, rectstring.Left, rectstring.Bottom, rectstring.Right, rectstring.Bottom)
                    End If
                Next
            End If
        End If
        font_scritta.Dispose()
        ' A fresh 2 px pen outlines each body column after its content is drawn, so the border
        ' lies over the plot.
        pen = New Pen(Color.Black, 2)
        g.DrawRectangle(pen, rect_quote_finale)
        '
        ' Seed & Idriss
        '
        If gs_spt_liq_sid Then
            If gs_liqsid_silit Then
                ' DisegnaGraficoDouble receives this method's result array, the body rectangle and
                ' a fixed ARGB fill colour; each column passes a different colour.
                DisegnaGraficoDouble(gs_liq_fi_sid, rect_seed_idriss_finale, g, Color.FromArgb(CType(255, Byte), CType(185, Byte), CType(8, Byte), CType(152, Byte)))
            Else
                DisegnaGraficoNoSabbiaSottoFalda(rect_seed_idriss_finale, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rect_seed_idriss_finale, g)
        End If
        g.DrawRectangle(pen, rect_seed_idriss_finale)
        '
        ' Iwasaki & al.
        '
        If gs_spt_liq_iwa Then
            If gs_liqiwa_silit Then
                DisegnaGraficoDouble(gs_liq_fi_iwa, rect_iwasaki_al_finale, g, Color.FromArgb(CType(255, Byte), CType(220, Byte), CType(20, Byte), CType(115, Byte)))
            Else
                ' This column alone uses the d50 variant of the panel when its silit flag is off.
                DisegnaGraficoNoSabbiaSottoFaldad50(rect_iwasaki_al_finale, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rect_iwasaki_al_finale, g)
        End If
        g.DrawRectangle(pen, rect_iwasaki_al_finale)
        '
        ' Seed & al.
        '
        If gs_spt_liq_see Then
            If gs_liqsee_silit Then
                DisegnaGraficoDouble(gs_liq_fi_see, rect_seed_al_finale, g, Color.FromArgb(CType(255, Byte), CType(234, Byte), CType(36, Byte), CType(78, Byte)))
            Else
                DisegnaGraficoNoSabbiaSottoFalda(rect_seed_al_finale, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rect_seed_al_finale, g)
        End If
        g.DrawRectangle(pen, rect_seed_al_finale)
        '
        ' Tokimatsu & Yoshimi
        '
        If gs_spt_liq_tok Then
            If gs_liqtok_silit Then
                DisegnaGraficoDouble(gs_liq_fi_tok, rect_tokimatsu_yoshimi_finale, g, Color.FromArgb(CType(255, Byte), CType(236, Byte), CType(52, Byte), CType(43, Byte)))
            Else
                DisegnaGraficoNoSabbiaSottoFalda(rect_tokimatsu_yoshimi_finale, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rect_tokimatsu_yoshimi_finale, g)
        End If
        g.DrawRectangle(pen, rect_tokimatsu_yoshimi_finale)
        '
        ' Media
        '
        If (Not gs_spt_liq_sid) And (Not gs_spt_liq_iwa) And (Not gs_spt_liq_see) And (Not gs_spt_liq_tok) Then
            DisegnaGraficoNonDisponibile(rect_media_finale, g)
        Else
            If (Not gs_liqtok_silit) And (Not gs_liqsee_silit) And (Not gs_liqsid_silit) And (Not gs_liqiwa_silit) Then
                DisegnaGraficoNoSabbiaSottoFalda(rect_media_finale, g)
            Else
                DisegnaGraficoDouble(gs_liq_fi_med, rect_media_finale, g, Color.FromArgb(CType(255, Byte), CType(240, Byte), CType(90, Byte), CType(20, Byte)))
            End If
        End If
        g.DrawRectangle(pen, rect_media_finale)
        '
        ' chiudo e libero
        '
        brush_scritta.Dispose()
        pen_linee_separa.Dispose()
        pen.Dispose()
        sf.Dispose()
    End Sub
    ''' <summary>
    ''' Renders the liquefaction table into an off-screen lar × alt bitmap and saves it to nf as
    ''' JPEG; the whole bitmap is the drawing rectangle, so the 10 px margins left by DisegnaSptLiq
    ''' stay white.
    ''' </summary>
    Public Sub SalvaDisegnoSptLiq(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Using bitmap_appoggio As Bitmap = New Bitmap(lar, alt)
            Using graphi_appoggio As Graphics = Graphics.FromImage(bitmap_appoggio)
                ' A new Bitmap starts transparent and JPEG has no alpha channel, so the background
                ' is painted white before drawing.
                graphi_appoggio.Clear(Color.White)
                DisegnaSptLiq(graphi_appoggio, New Rectangle(0, 0, bitmap_appoggio.Width, bitmap_appoggio.Height))
            End Using
            ' Saved once the Graphics is disposed and all drawing is complete; if Save throws, the
            ' Using block still releases the bitmap.
            bitmap_appoggio.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using
    End Sub
#End Region
#Region "Cpt Dr"
    ''' <summary>
    ''' Draws the C.P.T. relative-density table with the same structure as DisegnaSptLiq, but with
    ''' six result columns and integer division for the layout. For rf of 1000×800 the title is
    ''' 980×80, the depth column is 122 wide and 66 tall, and five columns get 858 \ 6 = 143 px. The
    ''' average column takes what is left up to the title's right edge (980 − 122 − 715 = 143 px),
    ''' so rounding never leaves a gap.
    ''' </summary>
    Public Sub DisegnaCptDr(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim brush_hatch_diag_dark As Brush
        Dim brush_scritta As Brush = New SolidBrush(Color.DarkBlue)
        Dim font_scritta As Font
        Dim i As Integer
        Dim pen As Pen
        Dim pen_linee_separa As Pen = New Pen(Color.DarkBlue)
        Dim rectstring As RectangleF
        ' The body rectangles are declared here and assigned once the header cells they sit under
        ' are known.
        Dim rect_quote_finale As Rectangle
        Dim rect_harman_finale As Rectangle
        Dim rect_jamiolkowski_finale As Rectangle
        Dim rect_lancellotta_finale As Rectangle
        Dim rect_media_finale As Rectangle
        Dim rect_schmertmann_finale As Rectangle
        Dim rect_baldi_finale As Rectangle
        '
        '   titolo
        '
        Dim rect_titolo As Rectangle = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height \ 10)
        '
        '   quote
        '
        Dim rect_quote As Rectangle = New Rectangle(rect_titolo.X, rect_titolo.Bottom + 10, rect_titolo.Width \ 8, rf.Height \ 12)
        '
        '   baldi
        '
        Dim rect_baldi As Rectangle = New Rectangle(rect_quote.Right, rect_quote.Top, (rect_titolo.Width - rect_quote.Width) \ 6, rect_quote.Height)
        '
        '   jamiolkowski
        '
        Dim rect_jamiolkowski As Rectangle = New Rectangle(rect_baldi.Right, rect_quote.Top, (rect_titolo.Width - rect_quote.Width) \ 6, rect_quote.Height)
        '
        '   harman
        '
        Dim rect_harman As Rectangle = New Rectangle(rect_jamiolkowski.Right, rect_quote.Top, (rect_titolo.Width - rect_quote.Width) \ 6, rect_quote.Height)
        '
        '   schmertmann
        '
        Dim rect_schmertmann As Rectangle = New Rectangle(rect_harman.Right, rect_quote.Top, (rect_titolo.Width - rect_quote.Width) \ 6, rect_quote.Height)
        '
        '   lancellotta
        '
        Dim rect_lancellotta As Rectangle = New Rectangle(rect_schmertmann.Right, rect_quote.Top, (rect_titolo.Width - rect_quote.Width) \ 6, rect_quote.Height)
        '
        '   media
        '
        Dim rect_media As Rectangle = New Rectangle(rect_lancellotta.Right, rect_quote.Top, rect_titolo.Right - rect_lancellotta.Right, rect_quote.Height)
        '
        '   quote finale
        '
        rect_quote_finale = New Rectangle(rect_quote.X, rect_quote.Bottom, rect_quote.Width, rf.Bottom - 10 - rect_quote.Bottom)
        '
        '   baldi finale
        '
        rect_baldi_finale = New Rectangle(rect_baldi.X, rect_baldi.Bottom, rect_baldi.Width, rf.Bottom - 10 - rect_baldi.Bottom)
        '
        '   jamiolkowski finale
        '
        rect_jamiolkowski_finale = New Rectangle(rect_jamiolkowski.X, rect_jamiolkowski.Bottom, rect_jamiolkowski.Width, rf.Bottom - 10 - rect_jamiolkowski.Bottom)
        '
        '   harman finale
        '
        rect_harman_finale = New Rectangle(rect_harman.X, rect_harman.Bottom, rect_harman.Width, rf.Bottom - 10 - rect_baldi.Bottom)
        '
        '   schmertmann finale
        '
        rect_schmertmann_finale = New Rectangle(rect_schmertmann.X, rect_schmertmann.Bottom, rect_schmertmann.Width, rf.Bottom - 10 - rect_schmertmann.Bottom)
        '
        '   lancellotta finale
        '
        rect_lancellotta_finale = New Rectangle(rect_lancellotta.X, rect_lancellotta.Bottom, rect_lancellotta.Width, rf.Bottom - 10 - rect_lancellotta.Bottom)
        '
        '   media finale
        '
        rect_media_finale = New Rectangle(rect_media.X, rect_media.Bottom, rect_media.Width, rf.Bottom - 10 - rect_media.Bottom)
        '
        ' grafici
        '
        Dim scala_grafico As Single
        Dim sf As StringFormat = New StringFormat(StringFormatFlags.LineLimit)
        pen = New Pen(Color.Black, 2)
        brush_hatch_diag_dark = New LinearGradientBrush(rect_titolo, Color.FromArgb(CType(255, Byte), CType(137, Byte), CType(172, Byte), CType(228, Byte)), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brush_hatch_diag_dark, rect_titolo)
        brush_hatch_diag_dark.Dispose()
        '
        ' titolo
        '
        font_scritta = New Font("Times new roman", rect_titolo.Height / 4.5F, FontStyle.Regular, GraphicsUnit.Pixel)
        ' The title font above is the band height divided by 4.5, e.g. 80 / 4.5 ≈ 17.8 px, and it
        ' is centred both ways.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rectstring = New RectangleF(rect_titolo.X, rect_titolo.Y, rect_titolo.Width, rect_titolo.Height)
        ' Unlike the liquefaction table, this title does not depend on the test type.
        g.DrawString("Risultati Densità Relativa per la prova C.P.T. [%]", font_scritta, brush_scritta, rectstring, sf)
        font_scritta.Dispose()
        g.DrawRectangle(pen, rect_titolo)
        '
        ' intestazioni colonne
        '
        font_scritta = New Font("Times new roman", rect_quote.Height / 5.0F, FontStyle.Regular, GraphicsUnit.Pixel)
        pen.Dispose()
        pen = New Pen(Color.Black, 2)
        ' As in DisegnaSptLiq, rectstring still points at the title band, so the demo notice lands
        ' along its bottom edge.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font_scritta, Brushes.Red, rectstring, sf)
        End If
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rectstring = New RectangleF(rect_quote.X, rect_quote.Y, rect_quote.Width, rect_quote.Height)
        g.DrawString("Quote", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_quote)
        '
        ' baldi
        '
        rectstring = New RectangleF(rect_baldi.X, rect_baldi.Y, rect_baldi.Width, rect_baldi.Height)
        g.DrawString("Baldi", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_baldi)
        '
        ' jamiolkowski
        '
        rectstring = New RectangleF(rect_jamiolkowski.X, rect_jamiolkowski.Y, rect_jamiolkowski.Width, rect_jamiolkowski.Height)
        g.DrawString("Jamiolkowski", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_jamiolkowski)
        '
        ' harman
        '
        rectstring = New RectangleF(rect_harman.X, rect_harman.Y, rect_harman.Width, rect_harman.Height)
        g.DrawString("Harman", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_harman)
        '
        ' schmertmann
        '
        rectstring = New RectangleF(rect_schmertmann.X, rect_schmertmann.Y, rect_schmertmann.Width, rect_schmertmann.Height)
        g.DrawString("Schmertmann", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_schmertmann)
        '
        ' lancellotta
        '
        rectstring = New RectangleF(rect_lancellotta.X, rect_lancellotta.Y, rect_lancellotta.Width, rect_lancellotta.Height)
        g.DrawString("Lancellotta", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_lancellotta)
        '
        ' media
        '
        rectstring = New RectangleF(rect_media.X, rect_media.Y, rect_media.Width, rect_media.Height)
        g.DrawString("Media", font_scritta, brush_scritta, rectstring, sf)
        g.DrawRectangle(pen, rect_media)
        '
        ' calcoli non eseguiti
        '
        If gs_numris <= 0 Then
            rectstring = New RectangleF(rect_quote.X, rect_quote.Bottom, rect_titolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", font_scritta, Brushes.Red, rectstring, sf)
            g.DrawRectangle(pen, Rectangle.Round(rectstring))
            font_scritta.Dispose()
            pen.Dispose()
            brush_scritta.Dispose()
            pen_linee_separa.Dispose()
            sf.Dispose()
            Return
        End If
        font_scritta.Dispose()
        pen.Dispose()
        ' Same depth scale as the liquefaction table: body height over the depth span plus one
        ' step.
        scala_grafico = CSng(rect_quote_finale.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal))
        font_scritta = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        ' The depth-label logic matches DisegnaSptLiq branch for branch, so both tables show the
        ' same rows for the same data.
        If gs_pundov = TipoOrizz.cpass Then
            For i = 0 To gs_numris - 1
                If i <> gs_numris - 1 Then
                    rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, (gs_risz(i) - gs_risz(i + 1)) * scala_grafico)
                Else
                    rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, gs_pascal * scala_grafico)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), font_scritta, brush_scritta, rectstring, sf)
                g.DrawLine(pen_linee_separa, rectstring.Left, rectstring.Bottom, rectstring.Right, rectstring.Bottom)
            Next
        ElseIf gs_pundov = 1 Then
            If gs_pascal > 0.5 Then
                For i = 0 To gs_numris - 1
                    If i <> gs_numris - 1 Then
                        rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, (gs_risz(i) - gs_risz(i + 1)) * scala_grafico)
                    Else
                        rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, gs_pascal * scala_grafico)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), font_scritta, brush_scritta, rectstring, sf)
                    g.DrawLine(pen_linee_separa, rectstring.Left, rectstring.Bottom, rectstring.Right, rectstring.Bottom)
                Next
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                For i = 0 To gs_numris - 1
                    If i Mod 4 = 0 Then
                        If i = 0 Then
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, If(gs_numris > 4, (gs_risz(i) - gs_risz(i + 4)) * scala_grafico, rect_quote_finale.Height))
                        ElseIf i <> gs_numris - 1 Then
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * scala_grafico)
                        Else
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, gs_pascal * scala_grafico)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font_scritta, brush_scritta, rectstring, sf)
                        g.DrawLine(pen_linee_separa, rectstring.Left, rectstring.Bottom, rectstring.Right, rectstring.Bottom)
                    End If
                Next
            ElseIf gs_pascal = 0.1 Then
                For i = 0 To gs_numris - 1
                    If i Mod 5 = 0 Then
                        If i = 0 Then
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, If(gs_numris > 5, (gs_risz(i) - gs_risz(i + 5)) * scala_grafico, rect_quote_finale.Height))
                        ElseIf i <> gs_numris - 1 Then
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * scala_grafico)
                        Else
                            rectstring = New RectangleF(rect_quote_finale.Left, rect_quote_finale.Top + (gs_risz(0) - gs_risz(i)) * scala_grafico, rect_quote_finale.Width, gs_pascal * scala_grafico)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font_scritta, brush_scritta, rectstring, sf)
                        g.DrawLine(pen_linee_separa, rectstring.Left, rectstring.Bottom, rectstring.Right, rectstring.Bottom)
                    End If
                Next
            End If
        End If
        font_scritta.Dispose()
        pen = New Pen(Color.Black, 2)
        g.DrawRectangle(pen, rect_quote_finale)
        '
        ' baldi
        '
        If gs_cpt_dr_baldi Then
            If gs_cpt_drbaldi_sisab Then
                If gs_cpt_drbaldi_sigraf Then
                    ' DisegnaGrafico, not the Double variant, plots the relative-density result
                    ' arrays.
                    DisegnaGrafico(gs_riscpt_dr_baldi, rect_baldi_finale, g, Color.FromArgb(CType(255, Byte), CType(185, Byte), CType(8, Byte), CType(152, Byte)))
                Else
                    DisegnaGraficoNoGrafico(rect_baldi_finale, g)
                End If
            Else
                DisegnaGraficoNoSabbia(rect_baldi_finale, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rect_baldi_finale, g)
        End If
        g.DrawRectangle(pen, rect_baldi_finale)
        '
        ' jamiolkowski
        '
        If gs_cpt_dr_jamiol Then
            ' This column has no sand check: once enabled, it is plotted.
            DisegnaGrafico(gs_riscpt_dr_jamiol, rect_jamiolkowski_finale, g, Color.FromArgb(CType(255, Byte), CType(220, Byte), CType(20, Byte), CType(115, Byte)))
        Else
            DisegnaGraficoNonDisponibile(rect_jamiolkowski_finale, g)
        End If
        g.DrawRectangle(pen, rect_jamiolkowski_finale)
        '
        ' harman
        '
        If gs_cpt_dr_harman Then
            ' Here the sand flag alone decides between the plot and DisegnaGraficoNoSabbia; there
            ' is no graph flag as in the first column.
            If gs_cpt_drharman_sisab Then
                DisegnaGrafico(gs_riscpt_dr_harman, rect_harman_finale, g, Color.FromArgb(CType(255, Byte), CType(234, Byte), CType(36, Byte), CType(78, Byte)))
            Else
                DisegnaGraficoNoSabbia(rect_harman_finale, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rect_harman_finale, g)
        End If
        g.DrawRectangle(pen, rect_harman_finale)
        '
        ' schmertmann
        '
        If gs_cpt_dr_schmer Then
            DisegnaGrafico(gs_riscpt_dr_schmer, rect_schmertmann_finale, g, Color.FromArgb(CType(255, Byte), CType(236, Byte), CType(52, Byte), CType(43, Byte)))
        Else
            DisegnaGraficoNonDisponibile(rect_schmertmann_finale, g)
        End If
        g.DrawRectangle(pen, rect_schmertmann_finale)
        '
        ' lancellotta
        '
        If gs_cpt_dr_lancel Then
            DisegnaGrafico(gs_riscpt_dr_lancel, rect_lancellotta_finale, g, Color.FromArgb(CType(255, Byte), CType(240, Byte), CType(90, Byte), CType(20, Byte)))
        Else
            DisegnaGraficoNonDisponibile(rect_lancellotta_finale, g)
        End If
        g.DrawRectangle(pen, rect_lancellotta_finale)
        '
        ' media
        '
        If (Not gs_cpt_dr_baldi) And (Not gs_cpt_dr_jamiol) And (Not gs_cpt_dr_harman) And (Not gs_cpt_dr_schmer) And (Not gs_cpt_dr_lancel) Then
            DisegnaGraficoNonDisponibile(rect_media_finale, g)
        Else
            DisegnaGrafico(gs_riscpt_dr_medio, rect_media_finale, g, Color.FromArgb(CType(255, Byte), CType(245, Byte), CType(150, Byte), CType(13, Byte)))
        End If
        g.DrawRectangle(pen, rect_media_finale)
        '
        ' chiudo e libero
        '
        brush_scritta.Dispose()
        pen_linee_separa.Dispose()
        pen.Dispose()
        sf.Dispose()
    End Sub
    ''' <summary>
    ''' Off-screen JPEG export of the C.P.T. table with the same steps as SalvaDisegnoSptLiq: white
    ''' fill, draw over the full bitmap, dispose the Graphics, then save.
    ''' </summary>
    Public Sub SalvaDisegnoCptDr(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Using bitmap_appoggio As Bitmap = New Bitmap(lar, alt)
            Using graphi_appoggio As Graphics = Graphics.FromImage(bitmap_appoggio)
                graphi_appoggio.Clear(Color.White)
                DisegnaCptDr(graphi_appoggio, New Rectangle(0, 0, bitmap_appoggio.Width, bitmap_appoggio.Height))
            End Using
            bitmap_appoggio.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using
    End Sub
#End Region

#End Region
End Module

' Renders a shear-wave velocity results sheet onto a Graphics surface and saves it as a JPEG. Both
' drawing routines lay out a gradient title band and a row of column headers. Beneath them sit a
' depth column, whose rows are scaled from the module-level gs_risz, gs_numris and gs_pascal, and
' result columns filled by DisegnaGraficoDouble or a placeholder routine according to the
' gs_spt_vs_* flags. DisegnaSptVs shows depths plus one Ohta & Goto column, while DisegnaSptVs2
' adds Yoshida & Motonori and Media columns and picks its title from gs_punpro. Both save routines
' build a white bitmap, call DisegnaSptVs2 on its full area, release the Graphics and then write
' the file; with gs_numris at zero or below only a "not computed" notice is drawn.
Imports System.Drawing.Imaging

Partial Public Module ModuloDisegna

    ''' <summary>
    ''' Draws the two-column sheet inside rf on g. The caller keeps ownership of g, while the pens,
    ''' brushes, fonts and StringFormat created here are disposed on both the normal path and the
    ''' early exit.
    ''' </summary>
    Public Sub DisegnaSptVs(ByVal g As System.Drawing.Graphics, _
                                   ByVal rf As Rectangle)

        '  set your drawing brush, pen, font
        Dim b As New SolidBrush(Color.DarkBlue)
        Dim p As New Pen(Color.DarkBlue)

        '  dimensions for drawing stuff
        Dim rec_titolo As Rectangle = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 8)
        Dim rec_quote As Rectangle = New Rectangle(rec_titolo.X, rec_titolo.Bottom + 10, rec_titolo.Width / 4, rf.Height / 12)
        Dim rec_ohtgot As Rectangle = New Rectangle(rec_quote.Right, rec_quote.Top, rec_titolo.Width - rec_quote.Width, rec_quote.Height)
        ' Body columns run from the header bottom to 10 px above rf's bottom; in the 800×600
        ' example rec_quote_1 is (10,145,195,445).
        Dim rec_quote_1 As Rectangle = New Rectangle(rec_quote.X, rec_quote.Bottom, rec_quote.Width, rf.Bottom - 10 - rec_quote.Bottom)
        Dim rec_ohtgot_1 As Rectangle = New Rectangle(rec_ohtgot.X, rec_ohtgot.Bottom, rec_ohtgot.Width, rf.Bottom - 10 - rec_ohtgot.Bottom)

        ' LineLimit lays out only whole lines that fit the layout rectangle, so a label too tall
        ' for its row is not drawn partially clipped.
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)

        Dim rettangolo As RectangleF
        Dim index_onda As Integer
        Dim legendfont As Font
        Dim scala_grafico As Single
        Dim pen_rec As New Pen(Color.Black, 2)

        '  creo linear gradient brush
        Dim b_gradient As New Drawing2D.LinearGradientBrush(rec_titolo, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)

        '  riempio rettangolo
        g.FillRectangle(b_gradient, rec_titolo)
        ' The gradient brush serves only this one fill, so it is released at once.
        b_gradient.Dispose()

        ' Title text height is a fifth of the band height in pixels, e.g. 15 px for a 75 px band.
        legendfont = New Font("Times new roman", rec_titolo.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        rettangolo = New RectangleF(rec_titolo.X, rec_titolo.Y, rec_titolo.Width, rec_titolo.Height)

        g.DrawString("Risultati Velocità delle onde di taglio per la prova S.P.T. [m/s]", legendfont, b, rettangolo, sf)
        legendfont.Dispose()
        g.DrawRectangle(pen_rec, rec_titolo)

        ' Header font scales with the header row, e.g. 50 / 4.5 gives about 11.1 px. This same
        ' font also draws the demo notice and the "not computed" message.
        legendfont = New Font("Times new roman", rec_quote.Height / 4.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pen_rec.Dispose()
        pen_rec = New Pen(Color.Black, 2)

        ' rettangolo still holds the title band here, so with Far line alignment the demo notice
        ' sits along the bottom of the title, below the centred title text.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", legendfont, Brushes.Red, rettangolo, sf)
        End If

        ' The demo branch may have switched LineAlignment to Far; resetting both alignments keeps
        ' the headers centred either way.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rettangolo = New RectangleF(rec_quote.X, rec_quote.Y, rec_quote.Width, rec_quote.Height)
        g.DrawString("Quote", legendfont, b, rettangolo, sf)
        g.DrawRectangle(pen_rec, rec_quote)

        rettangolo = New RectangleF(rec_ohtgot.X, rec_ohtgot.Y, rec_ohtgot.Width, rec_ohtgot.Height)
        g.DrawString("Ohta & Goto", legendfont, b, rettangolo, sf)
        g.DrawRectangle(pen_rec, rec_ohtgot)

        '  calcoli non eseguiti
        If gs_numris <= 0 Then
            '  calcoli non eseguiti
            rettangolo = New RectangleF(rec_quote.X, rec_quote.Bottom, rec_titolo.Width, 200)
            ' With no results, a red notice fills a 200 px band across the full width under the
            ' headers, and the routine returns after disposing its objects. This guard also keeps
            ' the later gs_risz(gs_numris - 1) from reading index -1.
            g.DrawString("Calcoli non eseguiti", legendfont, Brushes.Red, rettangolo, sf)
            g.DrawRectangle(pen_rec, Rectangle.Round(rettangolo))
            legendfont.Dispose()
            pen_rec.Dispose()
            b.Dispose()
            p.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        ' From here on at least one result exists. The scale below turns depth units into pixels:
        ' column height divided by the span from first to last depth plus one step, so the last
        ' row also gets a full step. Example: depths 10 down to 1 with step 1 over 445 px give 445
        ' / 10 = 44.5 px per unit.
        legendfont.Dispose()
        pen_rec.Dispose()

        '  definisco scala disegno
        scala_grafico = rec_quote_1.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)

        ' Depth labels use a fixed 15 px font whatever the sheet size, and Near alignment puts
        ' each value at the top of its row.
        legendfont = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near

        ' gs_pundov equal to TipoOrizz.cpass labels every depth, and gs_pundov equal to 1 takes
        ' the step-dependent branch below. Any other value draws no depth labels, only the column
        ' border.
        If gs_pundov = TipoOrizz.cpass Then

            '  disegno normale
            For index_onda = 0 To gs_numris - 1
                If index_onda <> gs_numris - 1 Then
                    ' Row i starts at the pixel offset of its depth from the first one and is as
                    ' tall as the gap to the next depth, so rows stack downward only while gs_risz
                    ' decreases from index 0. In the example, depth 4 (i = 6) starts at 145 + 6 ×
                    ' 44.5 = 412.
                    rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_risz(index_onda) - gs_risz(index_onda + 1)) * scala_grafico)
                Else
                    ' The last row has no next depth, so it gets one step of height. In the
                    ' example it runs from 545.5 to 590, exactly rec_quote_1's bottom, because the
                    ' scale included that extra step.
                    rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_pascal) * scala_grafico)
                End If
                ' N2 prints two decimals with the current culture's separators, e.g. 3.5 as 3.50
                ' or 3,50.
                g.DrawString(String.Format("{0:N2}", gs_risz(index_onda)), legendfont, b, rettangolo, sf)
                ' A rule along each row's bottom edge separates one labelled depth from the next.
                g.DrawLine(p, rettangolo.Left, rettangolo.Bottom, rettangolo.Right, rettangolo.Bottom)
            Next

        ElseIf gs_pundov = 1 Then

            '  disegno decimato
            If gs_pascal > 0.5 Then
                '  scrivo tutti i numeri
                For index_onda = 0 To gs_numris - 1
                    ' With a step above 0.5 every depth is labelled, using the same rows as the
                    ' undecimated case.
                    If index_onda <> gs_numris - 1 Then
                        rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_risz(index_onda) - gs_risz(index_onda + 1)) * scala_grafico)
                    Else
                        rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_pascal) * scala_grafico)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(index_onda)), legendfont, b, rettangolo, sf)
                    g.DrawLine(p, rettangolo.Left, rettangolo.Bottom, rettangolo.Right, rettangolo.Bottom)
                Next
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                '  scrivo solo i multipli di quattro
                For index_onda = 0 To gs_numris - 1
                    ' Only every fourth depth is labelled. Each labelled row covers four steps:
                    ' index 0 reads gs_risz(4), index 8 spans gs_risz(5) to gs_risz(9). This holds
                    ' only with even spacing; with fewer than 5 results index 0 covers the whole
                    ' column. A last index that is not a multiple of 4 gets no label.
                    If index_onda Mod 4 = 0 Then
                        If index_onda = 0 Then
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, If(gs_numris > 4, (gs_risz(index_onda) - gs_risz(index_onda + 4)) * scala_grafico, rec_quote_1.Height))
                        ElseIf index_onda <> gs_numris - 1 Then
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_risz(index_onda - 3) - gs_risz(index_onda + 1)) * scala_grafico)
                        Else
                            ' A last index that is itself a multiple of four gets a one-step row
                            ' ending on the column bottom.
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_pascal) * scala_grafico)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(index_onda)), legendfont, b, rettangolo, sf)
                        g.DrawLine(p, rettangolo.Left, rettangolo.Bottom, rettangolo.Right, rettangolo.Bottom)
                    End If
                Next
            ElseIf gs_pascal = 0.1 Then
                '  scrivo solo i mutipli di 5
                For index_onda = 0 To gs_numris - 1
                    ' Same as the step-of-four case, but every fifth depth. Index 0 reads
                    ' gs_risz(5), or covers the whole column with fewer than 6 results. A step at
                    ' or below 0.1 other than 0.1 itself draws no depth labels.
                    If index_onda Mod 5 = 0 Then
                        If index_onda = 0 Then
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, If(gs_numris > 5, (gs_risz(index_onda) - gs_risz(index_onda + 5)) * scala_grafico, rec_quote_1.Height))
                        ElseIf index_onda <> gs_numris - 1 Then
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_risz(index_onda - 4) - gs_risz(index_onda + 1)) * scala_grafico)
                        Else
                            ' As in the step-of-four branch, a last index divisible by five closes
                            ' the column with a one-step row.
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_pascal) * scala_grafico)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(index_onda)), legendfont, b, rettangolo, sf)
                        g.DrawLine(p, rettangolo.Left, rettangolo.Bottom, rettangolo.Right, rettangolo.Bottom)
                    End If
                Next
            End If
        End If

        ' The depth font is released here. pen_rec was disposed after the headers, so a new border
        ' pen is created for the column outlines.
        legendfont.Dispose()
        pen_rec = New Pen(Color.Black, 2)
        g.DrawRectangle(pen_rec, rec_quote_1)

        '  disegno per ohta & goto
        If gs_spt_vs_ohtgot Then
            ' With gs_spt_vs_ohtgot set, gs_spt_vsog_silit chooses between plotting
            ' gs_risspt_vs_ohtgot in red and the no-lithology placeholder. With it unset, the
            ' not-available placeholder is drawn instead.
            If gs_spt_vsog_silit Then
                DisegnaGraficoDouble(gs_risspt_vs_ohtgot, rec_ohtgot_1, g, Color.Red)
            Else
                DisegnaGraficoNoLitologia(rec_ohtgot_1, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rec_ohtgot_1, g)
        End If
        ' Borders are drawn after each column's content so the outline stays on top of whatever
        ' the plotting routine painted.
        g.DrawRectangle(pen_rec, rec_ohtgot_1)

        ' Only objects created here are released; g is left open for the caller.
        b.Dispose()
        p.Dispose()
        pen_rec.Dispose()
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' Four-column variant that repeats the title, demo notice, depth column and Ohta &amp; Goto
    ''' logic of DisegnaSptVs. It adds Yoshida &amp; Motonori and Media columns and chooses the
    ''' title text by test type.
    ''' </summary>
    Public Sub DisegnaSptVs2(ByVal g As System.Drawing.Graphics, _
                                   ByVal rf As Rectangle)

        '  set your drawing brush, pen, font
        Dim b As New SolidBrush(Color.DarkBlue)
        Dim p As New Pen(Color.DarkBlue)

        '  dimensions for drawing stuff
        Dim rec_titolo As Rectangle = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 8)
        ' The depth column takes a fifth of the width and each method column a third of the
        ' remainder. Media takes whatever is left up to the title's right edge, so rounding
        ' leftovers land there. For 780 px: Quote 156, Ohta & Goto 166 to 374, Yoshida & Motonori
        ' 374 to 582, Media 582 to 790.
        Dim rec_quote As Rectangle = New Rectangle(rec_titolo.X, rec_titolo.Bottom + 10, rec_titolo.Width / 5, rf.Height / 12)
        Dim rec_ohtgot As Rectangle = New Rectangle(rec_quote.Right, rec_quote.Top, (rec_titolo.Width - rec_quote.Width) / 3, rec_quote.Height)
        Dim rec_youmot As Rectangle = New Rectangle(rec_ohtgot.Right, rec_quote.Top, (rec_titolo.Width - rec_quote.Width) / 3, rec_quote.Height)
        Dim rec_media As Rectangle = New Rectangle(rec_youmot.Right, rec_quote.Top, rec_titolo.Right - rec_youmot.Right, rec_quote.Height)
        ' All four body columns share the same top and bottom, so depth rows line up with the
        ' plotted results beside them.
        Dim rec_quote_1 As Rectangle = New Rectangle(rec_quote.X, rec_quote.Bottom, rec_quote.Width, rf.Bottom - 10 - rec_quote.Bottom)
        Dim rec_ohtgot_1 As Rectangle = New Rectangle(rec_ohtgot.X, rec_ohtgot.Bottom, rec_ohtgot.Width, rf.Bottom - 10 - rec_ohtgot.Bottom)
        Dim rec_youmot_1 As Rectangle = New Rectangle(rec_youmot.X, rec_youmot.Bottom, rec_youmot.Width, rf.Bottom - 10 - rec_youmot.Bottom)
        Dim rec_media_1 As Rectangle = New Rectangle(rec_media.X, rec_media.Bottom, rec_media.Width, rf.Bottom - 10 - rec_media.Bottom)

        Dim sf As New StringFormat(StringFormatFlags.LineLimit)

        Dim rettangolo As RectangleF
        Dim index_onda As Integer
        Dim legendfont As Font
        Dim scala_grafico As Single
        Dim pen_rec As New Pen(Color.Black, 2)

        '  creo linear gradient brush
        Dim b_gradient As New Drawing2D.LinearGradientBrush(rec_titolo, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)

        '  riempio rettangolo
        g.FillRectangle(b_gradient, rec_titolo)
        b_gradient.Dispose()

        ' Title font is a sixth of the band height here, e.g. 12.5 px for a 75 px band.
        legendfont = New Font("Times new roman", rec_titolo.Height / 6, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        rettangolo = New RectangleF(rec_titolo.X, rec_titolo.Y, rec_titolo.Width, rec_titolo.Height)
        ' Only the S.P.T. and D.P. test types get a title; any other gs_punpro leaves the band
        ' with just its gradient and border.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Velocità delle onde di taglio per la prova S.P.T. [m/s]", legendfont, b, rettangolo, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Velocità delle onde di taglio per la prova D.P. [m/s]", legendfont, b, rettangolo, sf)
        End If
        legendfont.Dispose()
        g.DrawRectangle(pen_rec, rec_titolo)

        legendfont = New Font("Times new roman", rec_quote.Height / 4.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pen_rec.Dispose()
        pen_rec = New Pen(Color.Black, 2)

        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", legendfont, Brushes.Red, rettangolo, sf)
        End If

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rettangolo = New RectangleF(rec_quote.X, rec_quote.Y, rec_quote.Width, rec_quote.Height)
        g.DrawString("Quote", legendfont, b, rettangolo, sf)
        g.DrawRectangle(pen_rec, rec_quote)

        rettangolo = New RectangleF(rec_ohtgot.X, rec_ohtgot.Y, rec_ohtgot.Width, rec_ohtgot.Height)
        g.DrawString("Ohta & Goto", legendfont, b, rettangolo, sf)
        g.DrawRectangle(pen_rec, rec_ohtgot)

        rettangolo = New RectangleF(rec_youmot.X, rec_youmot.Y, rec_youmot.Width, rec_youmot.Height)
        g.DrawString("Yoshida & Motonori", legendfont, b, rettangolo, sf)
        g.DrawRectangle(pen_rec, rec_youmot)

        rettangolo = New RectangleF(rec_media.X, rec_media.Y, rec_media.Width, rec_media.Height)
        g.DrawString("Media", legendfont, b, rettangolo, sf)
        g.DrawRectangle(pen_rec, rec_media)

        '  calcoli non eseguiti
        If gs_numris <= 0 Then
            '  calcoli non eseguiti
            rettangolo = New RectangleF(rec_quote.X, rec_quote.Bottom, rec_titolo.Width, 200)
            ' Same early exit as in DisegnaSptVs, with the notice band spanning the full width
            ' under all four headers.
            g.DrawString("Calcoli non eseguiti", legendfont, Brushes.Red, rettangolo, sf)
            g.DrawRectangle(pen_rec, Rectangle.Round(rettangolo))
            legendfont.Dispose()
            pen_rec.Dispose()
            b.Dispose()
            p.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        ' Scale, depth rows and decimation below follow the same rules and worked numbers as in
        ' DisegnaSptVs.
        legendfont.Dispose()
        pen_rec.Dispose()

        '  definisco scala disegno
        scala_grafico = rec_quote_1.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)

        legendfont = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near

        If gs_pundov = TipoOrizz.cpass Then

            '  disegno normale
            For index_onda = 0 To gs_numris - 1
                If index_onda <> gs_numris - 1 Then
                    rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_risz(index_onda) - gs_risz(index_onda + 1)) * scala_grafico)
                Else
                    rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_pascal) * scala_grafico)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(index_onda)), legendfont, b, rettangolo, sf)
                g.DrawLine(p, rettangolo.Left, rettangolo.Bottom, rettangolo.Right, rettangolo.Bottom)
            Next

        ElseIf gs_pundov = 1 Then

            '  disegno decimato
            If gs_pascal > 0.5 Then
                '  scrivo tutti i numeri
                For index_onda = 0 To gs_numris - 1
                    If index_onda <> gs_numris - 1 Then
                        rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_risz(index_onda) - gs_risz(index_onda + 1)) * scala_grafico)
                    Else
                        rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_pascal) * scala_grafico)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(index_onda)), legendfont, b, rettangolo, sf)
                    g.DrawLine(p, rettangolo.Left, rettangolo.Bottom, rettangolo.Right, rettangolo.Bottom)
                Next
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                '  scrivo solo i multipli di quattro
                For index_onda = 0 To gs_numris - 1
                    ' Only every fourth depth is labelled here, with row extents built as in the
                    ' matching branch of DisegnaSptVs.
                    If index_onda Mod 4 = 0 Then
                        If index_onda = 0 Then
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, If(gs_numris > 4, (gs_risz(index_onda) - gs_risz(index_onda + 4)) * scala_grafico, rec_quote_1.Height))
                        ElseIf index_onda <> gs_numris - 1 Then
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_risz(index_onda - 3) - gs_risz(index_onda + 1)) * scala_grafico)
                        Else
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_pascal) * scala_grafico)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(index_onda)), legendfont, b, rettangolo, sf)
                        g.DrawLine(p, rettangolo.Left, rettangolo.Bottom, rettangolo.Right, rettangolo.Bottom)
                    End If
                Next
            ElseIf gs_pascal = 0.1 Then
                '  scrivo solo i mutipli di 5
                For index_onda = 0 To gs_numris - 1
                    ' Only every fifth depth is labelled, and this branch runs only when gs_pascal
                    ' equals 0.1 exactly.
                    If index_onda Mod 5 = 0 Then
                        If index_onda = 0 Then
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, If(gs_numris > 5, (gs_risz(index_onda) - gs_risz(index_onda + 5)) * scala_grafico, rec_quote_1.Height))
                        ElseIf index_onda <> gs_numris - 1 Then
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_risz(index_onda - 4) - gs_risz(index_onda + 1)) * scala_grafico)
                        Else
                            rettangolo = New RectangleF(rec_quote_1.Left, rec_quote_1.Top + (gs_risz(0) - gs_risz(index_onda)) * scala_grafico, rec_quote_1.Width, (gs_pascal) * scala_grafico)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(index_onda)), legendfont, b, rettangolo, sf)
                        g.DrawLine(p, rettangolo.Left, rettangolo.Bottom, rettangolo.Right, rettangolo.Bottom)
                    End If
                Next
            End If
        End If

        legendfont.Dispose()
        ' New border pen, since the previous one was disposed after the headers.
        pen_rec = New Pen(Color.Black, 2)
        g.DrawRectangle(pen_rec, rec_quote_1)

        '  disegno per ohta & goto
        If gs_spt_vs_ohtgot Then
            If gs_spt_vsog_silit Then
                ' Same selection as DisegnaSptVs, but Ohta & Goto is plotted in an opaque ARGB
                ' colour instead of Color.Red.
                DisegnaGraficoDouble(gs_risspt_vs_ohtgot, rec_ohtgot_1, g, Color.FromArgb(255, 234, 36, 78))
            Else
                DisegnaGraficoNoLitologia(rec_ohtgot_1, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rec_ohtgot_1, g)
        End If
        g.DrawRectangle(pen_rec, rec_ohtgot_1)

        '  per yoshida & motonori
        If gs_spt_vs_yosmot Then
            ' Yoshida & Motonori depends only on gs_spt_vs_yosmot; unlike Ohta & Goto, no
            ' lithology flag is checked before plotting gs_risspt_vs_yosmot.
            DisegnaGraficoDouble(gs_risspt_vs_yosmot, rec_youmot_1, g, Color.FromArgb(255, 185, 8, 152))
        Else
            DisegnaGraficoNonDisponibile(rec_youmot_1, g)
        End If
        g.DrawRectangle(pen_rec, rec_youmot_1)


        '  per la media
        If gs_spt_vs_ohtgot = False And gs_spt_vs_yosmot = False Then
            ' Media is marked unavailable only when neither method flag is set. If either is set,
            ' gs_risspt_vs_medio is plotted, even when the Ohta & Goto column showed the
            ' no-lithology placeholder.
            DisegnaGraficoNonDisponibile(rec_media_1, g)
        Else
            DisegnaGraficoDouble(gs_risspt_vs_medio, rec_media_1, g, Color.Violet)
        End If

        g.DrawRectangle(pen_rec, rec_media_1)

        b.Dispose()
        p.Dispose()
        pen_rec.Dispose()
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' Renders the four-column sheet into a new lar × alt bitmap and writes it to path nf as JPEG.
    ''' The Bitmap constructor throws for non-positive sizes, and Save throws if the file cannot be
    ''' written.
    ''' </summary>
    Public Sub SalvaDisegnoSptVs(ByVal nf As String, _
                                   ByVal lar As Integer, _
                                   ByVal alt As Integer)

        Dim bm As New Bitmap(lar, alt)
        Dim g As Graphics
        g = Graphics.FromImage(bm)
        ' A new bitmap starts transparent; clearing to white gives the JPEG, which has no alpha
        ' channel, a white background.
        g.Clear(Color.White)

        ' Finally releases the Graphics even if drawing throws, and it is released before Save so
        ' the bitmap is no longer held by it.
        Try
            DisegnaSptVs2(g, New Rectangle(0, 0, bm.Width, bm.Height))
        Finally
            g.Dispose()
        End Try

        ' The bitmap is disposed whether or not Save succeeds.
        Try
            bm.Save(nf, ImageFormat.Jpeg)
        Finally
            bm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same output as SalvaDisegnoSptVs, written as a plain sequence: g and bm are disposed only
    ''' when the calls before them return without an exception.
    ''' </summary>
    Public Sub SalvaDisegnoSptVs2(ByVal nf As String, _
                               ByVal lar As Integer, _
                               ByVal alt As Integer)

        Dim bm As New Bitmap(lar, alt)
        Dim g As Graphics
        g = Graphics.FromImage(bm)
        g.Clear(Color.White)

        DisegnaSptVs2(g, New Rectangle(0, 0, bm.Width, bm.Height))
        g.Dispose()

        bm.Save(nf, ImageFormat.Jpeg)

        bm.Dispose()

    End Sub


End Module

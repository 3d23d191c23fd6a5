' Draws two results charts onto a GDI+ Graphics and can save each one as a JPEG. DisegnaSptM lays
' out a title band, a header row, a depth legend and three chart columns (Farrent, Menzebach &
' Malcev, mean). DisegnaSptEu uses the same layout with a single min/max column (Stroud). Both
' read shared module state: gs_numris and gs_risz for the depths, gs_pascal for the step,
' gs_pundov for the legend mode and gs_punpro for the title, plus flags that pick a chart, a "no
' sand" panel or a "not available" panel for each column. The Salva* methods create a white
' bitmap, call the matching draw method over the whole image, then write the file.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
#Disable Warning BC42105 ' La funzione non restituisce mai un valore
#Disable Warning BC42105 ' La funzione non restituisce mai un valore

Partial Public Module ModuloDisegna

    ''' <summary>
    ''' Draws the whole chart inside rf: title band, header row, depth legend, then the three
    ''' columns, which are filled by DisegnaGrafico, DisegnaGraficoNoSabbia or
    ''' DisegnaGraficoNonDisponibile. Every pen, font, brush and StringFormat it creates is disposed
    ''' before each of its two returns.
    ''' </summary>
    Public Sub DisegnaSptM(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim brushScritta As Brush = New SolidBrush(Color.DarkBlue)
        Dim fontScritta As Font
        Dim i As Integer  'indice ciclo
        Dim penLinea As Pen
        Dim brushNero As Brush
        Dim penLineaPiccola As Pen = New Pen(Color.DarkBlue)
        Dim rfTesto As RectangleF
        Dim rfDisTitolo, rfDisQuote, rfFarra, rfMenMal, rfMedia, rfLegenda As Rectangle

        ' Results of the / divisions are converted to Integer when they are passed to Rectangle,
        ' so they round to the nearest whole pixel. For rf = 1000x800 the title is
        ' (10,10,980,100), and Quote is (10,120,196,67) because 800/12 = 66.67 rounds to 67.
        rfDisTitolo = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 8)
        rfDisQuote = New Rectangle(rfDisTitolo.X, rfDisTitolo.Bottom + 10, rfDisTitolo.Width / 5, rf.Height / 12)
        ' The three columns share the width left after the Quote column. In the 1000x800 example
        ' (980-196)/3 = 261.33 rounds to 261, so the columns start at x = 206, 467 and 728. Each
        ' column is only header-high for now, so the next column can be placed from its Right.
        rfFarra = New Rectangle(rfDisQuote.Right, rfDisQuote.Top, (rfDisTitolo.Width - rfDisQuote.Width) / 3, rfDisQuote.Height)
        rfMenMal = New Rectangle(rfFarra.Right, rfDisQuote.Top, (rfDisTitolo.Width - rfDisQuote.Width) / 3, rfDisQuote.Height)
        rfMedia = New Rectangle(rfMenMal.Right, rfDisQuote.Top, (rfDisTitolo.Width - rfDisQuote.Width) / 3, rfDisQuote.Height)
        ' The legend and column bodies run from under the header row down to 10 px above rf's
        ' bottom. In the example they start at 187 and are 800-10-187 = 603 tall.
        rfLegenda = New Rectangle(rfDisQuote.X, rfDisQuote.Bottom, rfDisQuote.Width, rf.Bottom - 10 - rfDisQuote.Bottom)
        ' These lines reuse each header rectangle's X and width and move it below the header. The
        ' header text further down is placed from these body rectangles' X and Width, with
        ' rfDisQuote's Y and Height.
        rfFarra = New Rectangle(rfFarra.X, rfFarra.Bottom, rfFarra.Width, rf.Bottom - 10 - rfFarra.Bottom)
        rfMenMal = New Rectangle(rfMenMal.X, rfMenMal.Bottom, rfMenMal.Width, rf.Bottom - 10 - rfMenMal.Bottom)
        rfMedia = New Rectangle(rfMedia.X, rfMedia.Bottom, rfMedia.Width, rf.Bottom - 10 - rfMedia.Bottom)

        Dim brushBk As Brush

        Dim sf As StringFormat
        Dim ris As Single
        ' LineLimit shows only whole lines that fit in the layout rectangle, so a label that is
        ' too tall is cut off instead of overflowing its box.
        sf = New StringFormat(StringFormatFlags.LineLimit)

        penLinea = New Pen(Color.Black, 2)

        ' The gradient runs corner to corner across the title band, from light blue to white.
        brushBk = New LinearGradientBrush(rfDisTitolo, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brushBk, rfDisTitolo)
        brushBk.Dispose()

        fontScritta = New Font("Times new roman", rfDisTitolo.Height / 7, FontStyle.Regular, GraphicsUnit.Pixel)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rfTesto = New RectangleF(rfDisTitolo.X, rfDisTitolo.Y, rfDisTitolo.Width, rfDisTitolo.Height)
        ' The title depends on the test type. For any other gs_punpro value the band is drawn with
        ' no title.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Modulo di Deformazione Edometrico per la prova S.P.T. " & umis_tens_scritta, fontScritta, brushScritta, rfTesto, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Modulo di Deformazione Edometrico per la prova D.P. " & umis_tens_scritta, fontScritta, brushScritta, rfTesto, sf)
        End If
        fontScritta.Dispose()

        g.DrawRectangle(penLinea, rfDisTitolo)

        ' The font is sized in pixels from the header height (67/4.5 ≈ 15 px in the example) and
        ' is also used for the DEMO notice and the "not computed" message.
        fontScritta = New Font("Times new roman", rfDisQuote.Height / 4.5, FontStyle.Regular, GraphicsUnit.Pixel)
        penLinea.Dispose()

        penLinea = New Pen(Color.Black, 2)
        ' rfTesto still holds the title rectangle at this point, so the DEMO notice sits at the
        ' bottom centre of the title band. It must be drawn before rfTesto is reused for the
        ' headers.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fontScritta, Brushes.Red, rfTesto, sf)
        End If

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rfTesto = New RectangleF(rfDisQuote.X, rfDisQuote.Y, rfDisQuote.Width, rfDisQuote.Height)
        g.DrawString("Quote", fontScritta, brushScritta, rfTesto, sf)
        g.DrawRectangle(penLinea, rfDisQuote)

        rfTesto = New RectangleF(rfFarra.X, rfDisQuote.Y, rfFarra.Width, rfDisQuote.Height)
        g.DrawString("Farrent", fontScritta, brushScritta, rfTesto, sf)
        g.DrawRectangle(penLinea, Rectangle.Round(rfTesto))

        rfTesto = New RectangleF(rfMenMal.X, rfDisQuote.Y, rfMenMal.Width, rfDisQuote.Height)
        g.DrawString("Menzebach & Malcev", fontScritta, brushScritta, rfTesto, sf)
        g.DrawRectangle(penLinea, Rectangle.Round(rfTesto))

        rfTesto = New RectangleF(rfMedia.X, rfDisQuote.Y, rfMedia.Width, rfDisQuote.Height)
        g.DrawString("Medio", fontScritta, brushScritta, rfTesto, sf)
        g.DrawRectangle(penLinea, Rectangle.Round(rfTesto))

        ' With no results a red message box is drawn across the full width below the header. All
        ' resources are then freed and the method returns early, so no legend or charts are drawn.
        If gs_numris <= 0 Then
            rfTesto = New RectangleF(rfDisQuote.X, rfDisQuote.Bottom, rfDisTitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", fontScritta, Brushes.Red, rfTesto, sf)
            g.DrawRectangle(penLinea, Rectangle.Round(rfTesto))
            fontScritta.Dispose()
            brushScritta.Dispose()
            penLineaPiccola.Dispose()
            penLinea.Dispose()
            sf.Dispose()
            Return
        Else
            fontScritta.Dispose()
            penLinea.Dispose()

            ' Sets pixels per depth unit. The span runs from the first depth to the last depth
            ' plus one step, which leaves room for the last row's own band. Example: gs_risz = 0,
            ' -1, -2 with gs_pascal = 1 gives a span of 3, so a 603 px legend gives ris = 201.
            ris = rfLegenda.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)

            fontScritta = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Near

            ' Each depth gets a band. Its top is offset by (gs_risz(0) - gs_risz(i))*ris and its
            ' height is the gap to the next depth; the last band is one gs_pascal high. In the
            ' example, row 1 starts 201 px down and is 201 px tall.
            If gs_pundov = TipoOrizz.cpass Then
                For i = 0 To gs_numris - 1
                    If i <> gs_numris - 1 Then
                        rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, (gs_risz(i) - gs_risz(i + 1)) * ris)
                    Else
                        rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, gs_pascal * ris)
                    End If
                    ' The label is centred at the top of its band (Near line alignment), and a
                    ' thin line closes the band at its bottom.
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), fontScritta, brushScritta, rfTesto, sf)

                    g.DrawLine(penLineaPiccola, rfTesto.Left, rfTesto.Bottom, rfTesto.Right, rfTesto.Bottom)
                Next
            ElseIf gs_pundov = 1 Then
                ' In this mode the label density depends on the step. Steps above 0.5 label every
                ' depth, steps in (0.1, 0.5] label every fourth, and a step of exactly 0.1 labels
                ' every fifth. Any other gs_pascal value leaves the legend with no labels.
                If gs_pascal > 0.5 Then
                    For i = 0 To gs_numris - 1
                        If i <> gs_numris - 1 Then
                            rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, (gs_risz(i) - gs_risz(i + 1)) * ris)
                        Else
                            rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, gs_pascal * ris)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), fontScritta, brushScritta, rfTesto, sf)

                        g.DrawLine(penLineaPiccola, rfTesto.Left, rfTesto.Bottom, rfTesto.Right, rfTesto.Bottom)
                    Next
                ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                    For i = 0 To gs_numris - 1
                        ' Only indices 0, 4, 8, ... are labelled, so each drawn band has to cover
                        ' four depth steps.
                        If i Mod 4 = 0 Then
                            If i = 0 Then
                                ' The first band reaches down to gs_risz(4). If there are fewer
                                ' than five depths, it instead reaches one step below the last
                                ' depth, so it never reads past the array.
                                rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, (gs_risz(i) - If(i + 4 < gs_numris, gs_risz(i + 4), gs_risz(gs_numris - 1) - gs_pascal)) * ris)
                            ElseIf i <> gs_numris - 1 Then
                                ' The band's top is at gs_risz(i), but its height is taken from
                                ' gs_risz(i-3) - gs_risz(i+1). With evenly spaced depths, that is
                                ' also four steps (for example 0.8 with a step of 0.2).
                                rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * ris)
                            Else
                                rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, gs_pascal * ris)
                            End If
                            g.DrawString(String.Format("{0:N2}", gs_risz(i)), fontScritta, brushScritta, rfTesto, sf)

                            g.DrawLine(penLineaPiccola, rfTesto.Left, rfTesto.Bottom, rfTesto.Right, rfTesto.Bottom)

                        End If
                    Next
                ElseIf gs_pascal = 0.1 Then
                    For i = 0 To gs_numris - 1
                        ' Same grouping as above with five steps per label, so the height uses
                        ' gs_risz(i-4) - gs_risz(i+1) and the first band looks ahead to
                        ' gs_risz(5).
                        If i Mod 5 = 0 Then
                            If i = 0 Then
                                rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, (gs_risz(i) - If(i + 5 < gs_numris, gs_risz(i + 5), gs_risz(gs_numris - 1) - gs_pascal)) * ris)
                            ElseIf i <> gs_numris - 1 Then
                                rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * ris)
                            Else
                                rfTesto = New RectangleF(rfLegenda.Left, rfLegenda.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfLegenda.Width, gs_pascal * ris)
                            End If
                            g.DrawString(String.Format("{0:N2}", gs_risz(i)), fontScritta, brushScritta, rfTesto, sf)

                            g.DrawLine(penLineaPiccola, rfTesto.Left, rfTesto.Bottom, rfTesto.Right, rfTesto.Bottom)

                        End If
                    Next
                End If
            End If

            ' A new 2 px pen is created here because the header pen was disposed before the legend
            ' was drawn. It is used for all the column borders and is disposed at the end.
            fontScritta.Dispose()
            penLinea = New Pen(Color.Black, 2)
            g.DrawRectangle(penLinea, rfLegenda)

            ' The Farrent column shows a chart only when its method is enabled and the sand flag
            ' is set. When enabled without sand it shows the "no sand" panel, and when disabled it
            ' shows the "not available" panel. The border is drawn afterwards so it stays on top
            ' of the panel.
            If gs_spt_m_farrent Then
                If gs_spt_mfarren_sisab Then
                    DisegnaGrafico(gs_risspt_m_farrent, rfFarra, g, Color.FromArgb(255, 0, 128, 64))
                Else
                    DisegnaGraficoNoSabbia(rfFarra, g)
                End If

            Else
                DisegnaGraficoNonDisponibile(rfFarra, g)
            End If
            g.DrawRectangle(penLinea, rfFarra)



            ' The Menzebach & Malcev column follows the same three-way choice, with its own flags,
            ' result data and a lighter green.
            If gs_spt_m_menzmal Then
                If gs_spt_mmenzma_sisab Then
                    DisegnaGrafico(gs_risspt_m_menzmal, rfMenMal, g, Color.FromArgb(255, 0, 191, 96))
                Else
                    DisegnaGraficoNoSabbia(rfMenMal, g)
                End If

            Else
                DisegnaGraficoNonDisponibile(rfMenMal, g)
            End If
            g.DrawRectangle(penLinea, rfMenMal)

            ' The mean column is "not available" only when both methods are off. It shows the "no
            ' sand" panel when both sand flags are false, whatever the enable flags are, and
            ' otherwise it charts gs_risspt_m_medio.
            If Not gs_spt_m_farrent And Not gs_spt_m_menzmal Then
                DisegnaGraficoNonDisponibile(rfMedia, g)
            ElseIf Not gs_spt_mmenzma_sisab And Not gs_spt_mfarren_sisab Then
                DisegnaGraficoNoSabbia(rfMedia, g)
            Else
                DisegnaGrafico(gs_risspt_m_medio, rfMedia, g, Color.FromArgb(255, 115, 227, 108))
            End If
            g.DrawRectangle(penLinea, rfMedia)


        End If

        brushScritta.Dispose()
        penLineaPiccola.Dispose()
        penLinea.Dispose()
        sf.Dispose()
        Return
    End Sub

    ''' <summary>
    ''' Renders DisegnaSptM into a lar x alt bitmap with a white background, then saves it to path
    ''' nf as a JPEG. The Finally block disposes the Graphics and the bitmap even if drawing or
    ''' saving throws.
    ''' </summary>
    Public Sub SalvaDisegnoSptM(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bmp As Bitmap
        Dim bg As Graphics
        Dim rf As Rectangle
        bmp = New Bitmap(lar, alt)
        bg = Graphics.FromImage(bmp)
        Try
            bg.Clear(Color.White)
            rf = New Rectangle(0, 0, bmp.Width, bmp.Height)
            DisegnaSptM(bg, rf)
            bmp.Save(nf, ImageFormat.Jpeg)
        Finally
            bg.Dispose()
            bmp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same layout and legend logic as DisegnaSptM, but with a quarter-width Quote column, one wide
    ''' Stroud column and a larger title font (height/5).
    ''' </summary>
    Public Sub DisegnaSptEu(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim brushScritta As Brush = New SolidBrush(Color.DarkBlue)
        Dim fontScritta As Font
        Dim i As Integer  'indice ciclo
        Dim penLinea As Pen
        Dim brushNero As Brush
        Dim penLineaPiccola As Pen = New Pen(Color.DarkBlue)
        Dim rfTesto As RectangleF
        Dim rfDisTitolo, rfDisQuote, rfMinMax, rfMed As Rectangle

        rfDisTitolo = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 8)
        ' For rf = 1000x800, Quote is 980/4 = 245 wide and the Stroud column takes the remaining
        ' 735 px, from x = 255 to the title's right edge.
        rfDisQuote = New Rectangle(rfDisTitolo.X, rfDisTitolo.Bottom + 10, rfDisTitolo.Width / 4, rf.Height / 12)
        rfMinMax = New Rectangle(rfDisQuote.Right, rfDisQuote.Top, (rfDisTitolo.Width - rfDisQuote.Width), rfDisQuote.Height)
        ' rfMed is the depth legend under Quote. It plays the part that rfLegenda plays in
        ' DisegnaSptM, and it is also the rectangle used for the scale below.
        rfMed = New Rectangle(rfDisQuote.X, rfDisQuote.Bottom, rfDisQuote.Width, rf.Bottom - 10 - rfDisQuote.Bottom)
        rfMinMax = New Rectangle(rfMinMax.X, rfMinMax.Bottom, rfMinMax.Width, rf.Bottom - 10 - rfMinMax.Bottom)

        Dim brushBk As Brush

        Dim sf As StringFormat
        Dim ris As Single
        sf = New StringFormat(StringFormatFlags.LineLimit)

        penLinea = New Pen(Color.Black, 2)

        brushBk = New LinearGradientBrush(rfDisTitolo, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brushBk, rfDisTitolo)
        brushBk.Dispose()

        fontScritta = New Font("Times new roman", rfDisTitolo.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rfTesto = New RectangleF(rfDisTitolo.X, rfDisTitolo.Y, rfDisTitolo.Width, rfDisTitolo.Height)
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Modulo Elastico non drenato per la prova S.P.T. " & umis_tens_scritta, fontScritta, brushScritta, rfTesto, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Modulo Elastico non drenato per la prova D.P. " & umis_tens_scritta, fontScritta, brushScritta, rfTesto, sf)
        End If
        fontScritta.Dispose()

        g.DrawRectangle(penLinea, rfDisTitolo)

        fontScritta = New Font("Times new roman", rfDisQuote.Height / 4.5, FontStyle.Regular, GraphicsUnit.Pixel)
        penLinea.Dispose()

        penLinea = New Pen(Color.Black, 2)

        ' As in DisegnaSptM, rfTesto is still the title rectangle here, so the notice goes at the
        ' bottom of the title band.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fontScritta, Brushes.Red, rfTesto, sf)
        End If

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rfTesto = New RectangleF(rfDisQuote.X, rfDisQuote.Y, rfDisQuote.Width, rfDisQuote.Height)
        g.DrawString("Quote", fontScritta, brushScritta, rfTesto, sf)
        g.DrawRectangle(penLinea, rfDisQuote)

        rfTesto = New RectangleF(rfMinMax.X, rfDisQuote.Y, rfMinMax.Width, rfDisQuote.Height)
        g.DrawString("Stroud", fontScritta, brushScritta, rfTesto, sf)
        g.DrawRectangle(penLinea, Rectangle.Round(rfTesto))


        ' With no results only the red message is drawn; the method then frees everything and
        ' returns before the legend and the Stroud chart.
        If gs_numris <= 0 Then
            rfTesto = New RectangleF(rfDisQuote.X, rfDisQuote.Bottom, rfDisTitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", fontScritta, Brushes.Red, rfTesto, sf)
            g.DrawRectangle(penLinea, Rectangle.Round(rfTesto))
            fontScritta.Dispose()
            brushScritta.Dispose()
            penLineaPiccola.Dispose()
            penLinea.Dispose()
            sf.Dispose()
            Return
        Else
            fontScritta.Dispose()
            penLinea.Dispose()

            ' Uses the same depth-to-pixel scale as DisegnaSptM, measured on rfMed's height.
            ris = rfMed.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)

            fontScritta = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Near

            ' The band and label rules, including the 4- and 5-step grouping, match those of
            ' DisegnaSptM.
            If gs_pundov = TipoOrizz.cpass Then
                For i = 0 To gs_numris - 1
                    If i <> gs_numris - 1 Then
                        rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, (gs_risz(i) - gs_risz(i + 1)) * ris)
                    Else
                        rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, gs_pascal * ris)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), fontScritta, brushScritta, rfTesto, sf)

                    g.DrawLine(penLineaPiccola, rfTesto.Left, rfTesto.Bottom, rfTesto.Right, rfTesto.Bottom)
                Next
            ElseIf gs_pundov = 1 Then
                If gs_pascal > 0.5 Then
                    For i = 0 To gs_numris - 1
                        If i <> gs_numris - 1 Then
                            rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, (gs_risz(i) - gs_risz(i + 1)) * ris)
                        Else
                            rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, gs_pascal * ris)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), fontScritta, brushScritta, rfTesto, sf)

                        g.DrawLine(penLineaPiccola, rfTesto.Left, rfTesto.Bottom, rfTesto.Right, rfTesto.Bottom)
                    Next
                ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                    For i = 0 To gs_numris - 1
                        If i Mod 4 = 0 Then
                            If i = 0 Then
                                rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, (gs_risz(i) - If(i + 4 < gs_numris, gs_risz(i + 4), gs_risz(gs_numris - 1) - gs_pascal)) * ris)
                            ElseIf i <> gs_numris - 1 Then
                                rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * ris)
                            Else
                                rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, gs_pascal * ris)
                            End If
                            g.DrawString(String.Format("{0:N2}", gs_risz(i)), fontScritta, brushScritta, rfTesto, sf)

                            g.DrawLine(penLineaPiccola, rfTesto.Left, rfTesto.Bottom, rfTesto.Right, rfTesto.Bottom)

                        End If
                    Next
                ElseIf gs_pascal = 0.1 Then
                    For i = 0 To gs_numris - 1
                        If i Mod 5 = 0 Then
                            If i = 0 Then
                                rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, (gs_risz(i) - If(i + 5 < gs_numris, gs_risz(i + 5), gs_risz(gs_numris - 1) - gs_pascal)) * ris)
                            ElseIf i <> gs_numris - 1 Then
                                rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * ris)
                            Else
                                rfTesto = New RectangleF(rfMed.Left, rfMed.Top + ((gs_risz(0) - gs_risz(i)) * ris), rfMed.Width, gs_pascal * ris)
                            End If
                            g.DrawString(String.Format("{0:N2}", gs_risz(i)), fontScritta, brushScritta, rfTesto, sf)

                            g.DrawLine(penLineaPiccola, rfTesto.Left, rfTesto.Bottom, rfTesto.Right, rfTesto.Bottom)

                        End If
                    Next
                End If
            End If

            fontScritta.Dispose()
            penLinea = New Pen(Color.Black, 2)
            g.DrawRectangle(penLinea, rfMed)

            ' When the Stroud method is enabled, its min and max result series are drawn together
            ' in one column with two colours; otherwise the "not available" panel is shown.
            If gs_spt_eu_stroud Then
                DisegnaGraficoMinMax(gs_risspt_eumin_stroud, gs_risspt_eumax_stroud, rfMinMax, g, Color.FromArgb(255, 113, 255, 184), Color.FromArgb(255, 0, 168, 168))
            Else
                DisegnaGraficoNonDisponibile(rfMinMax, g)
            End If
            g.DrawRectangle(penLinea, rfMinMax)

        End If

        brushScritta.Dispose()
        penLineaPiccola.Dispose()
        penLinea.Dispose()
        sf.Dispose()
        Return
    End Sub

    ''' <summary>
    ''' Renders DisegnaSptEu into a white lar x alt bitmap and saves it to nf as a JPEG. The
    ''' Graphics and the bitmap are disposed only after the save call returns.
    ''' </summary>
    Public Sub SalvaDisegnoSptEu(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bmp As Bitmap
        Dim bg As Graphics
        Dim rf As Rectangle
        bmp = New Bitmap(lar, alt)
        bg = Graphics.FromImage(bmp)
        bg.Clear(Color.White)
        rf = New Rectangle(0, 0, bmp.Width, bmp.Height)
        DisegnaSptEu(bg, rf)
        bmp.Save(nf, ImageFormat.Jpeg)
        bg.Dispose()
        bmp.Dispose()
    End Sub

End Module

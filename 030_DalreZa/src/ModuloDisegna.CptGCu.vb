' Renders two CPT result sheets, one for shear modulus and one for undrained resistance, onto a
' GDI+ Graphics surface, and can save either one as a JPEG. Each Disegna routine lays out a
' gradient title banner and a header row of captioned columns. Below the header, a left column
' carries level labels taken from gs_risz, and each method has its own data column; the plots
' themselves are delegated to DisegnaGrafico, DisegnaGraficoMinMaxDouble and the placeholder
' routines. Both routines read module-level results (gs_numris, gs_risz, gs_pascal, gs_pundov and
' the per-method flags and arrays), which must be filled before drawing. Each Salva routine
' creates a bitmap, clears it to white, calls its Disegna routine over the whole image and writes
' the file.
Option Explicit On

Imports System
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Imports IS_MideVanBase.My.Resources

Partial Public Module ModuloDisegna

#Region "Disegna CPT geotecniche"

    ''' <summary>
    ''' Draws the shear-modulus sheet inside rf, with a layout fixed by fractions of rf: a 10-pixel
    ''' margin, a banner one tenth of the height, a header row one twelfth of the height, a Quote
    ''' column one eighth of the banner width, and three method columns, with Media taking whatever
    ''' width is left. Every data rectangle runs from the header bottom to 10 pixels above
    ''' rf.Bottom. Every pen, brush, font and format created here is disposed on both return paths.
    ''' </summary>
    Public Sub DisegnaCptG(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim rctRif As Rectangle

        Dim brush1 As Brush
        Dim brushScritte As Brush = New SolidBrush(Color.DarkBlue)
        Dim font1 As Font
        Dim i As Integer
        Dim pen1 As Pen
        Dim pen2 As Pen = New Pen(Color.DarkBlue)
        Dim formatTest As New StringFormat(StringFormatFlags.LineLimit)

        Dim rectF1 As RectangleF

        Dim rctTitolo, rctQuote As Rectangle

        Dim rctMayRix, rctImaTom, rctMedia As Rectangle

        ' Integer rectangle arguments built with "/" are rounded on conversion. Example with rf =
        ' 0,0,820,600: rctRif becomes 10,10,800,60, and rctQuote is 100 wide and 50 high, starting
        ' at y 80.
        rctRif = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 10)
        rctQuote = New Rectangle(rctRif.X, rctRif.Bottom + 10, rctRif.Width / 8, rf.Height / 12)
        ' Continuing the example, (800 - 100) / 3 = 233.33 rounds to 233, so Mayne e Rix spans x
        ' 110–343 and Imai e Tomaichi spans x 343–576.
        rctMayRix = New Rectangle(rctQuote.Right, rctQuote.Top, (rctRif.Width - rctQuote.Width) / 3, rctQuote.Height)
        rctImaTom = New Rectangle(rctMayRix.Right, rctQuote.Top, (rctRif.Width - rctQuote.Width) / 3, rctQuote.Height)
        ' Media is sized to reach rctRif.Right instead of taking the same third, so rounding
        ' leftovers land here (810 - 576 = 234 in the example), and the header row always ends
        ' flush with the banner.
        rctMedia = New Rectangle(rctImaTom.Right, rctQuote.Top, rctRif.Right - rctImaTom.Right, rctQuote.Height)

        ' The level column sits under the Quote header and shares its width; its height is the
        ' span that the level-to-pixel scale is computed against.
        rctTitolo = New Rectangle(rctQuote.X, rctQuote.Bottom, rctQuote.Width, rf.Bottom - 10 - rctQuote.Bottom)

        Dim rctDataMayRix, rctDataImaTom, rctDataMedia As Rectangle
        rctDataMayRix = New Rectangle(rctMayRix.X, rctMayRix.Bottom, rctMayRix.Width, rf.Bottom - 10 - rctMayRix.Bottom)
        rctDataImaTom = New Rectangle(rctImaTom.X, rctImaTom.Bottom, rctImaTom.Width, rf.Bottom - 10 - rctImaTom.Bottom)
        rctDataMedia = New Rectangle(rctMedia.X, rctMedia.Bottom, rctMedia.Width, rf.Bottom - 10 - rctMedia.Bottom)

        pen1 = New Pen(Color.Black, 2.0)

        ' The gradient is bound to rctRif, so the diagonal blend covers the banner alone; the
        ' brush is disposed as soon as the fill is done.
        brush1 = New LinearGradientBrush(rctRif, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brush1, rctRif)
        brush1.Dispose()

        ' The title size follows the banner height (60 / 4.5 ≈ 13.3 pixels in the example), so the
        ' title scales with the output, and GraphicsUnit.Pixel keeps it independent of the surface
        ' DPI.
        font1 = New Font("Times new roman", rctRif.Height / 4.5, FontStyle.Regular, GraphicsUnit.Pixel)
        formatTest.Alignment = StringAlignment.Center
        formatTest.LineAlignment = StringAlignment.Center
        rectF1 = New RectangleF(rctRif.X, rctRif.Y, rctRif.Width, rctRif.Height)
        g.DrawString("Risultati Modulo di Taglio per la prova C.P.T. " & umis_tens_scritta, font1, brushScritte, rectF1, formatTest)
        font1.Dispose()

        g.DrawRectangle(pen1, rctRif)

        ' This smaller font, scaled from the header height, serves the header captions, the DEMO
        ' mark and the no-results message.
        font1 = New Font("Times new roman", rctQuote.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)

        pen1.Dispose()
        pen1 = New Pen(Color.Black, 2.0)

        ' rectF1 still holds the banner rectangle at this point, so with Far line alignment the
        ' DEMO mark sits at the bottom centre of the banner, under the title.
        If g_dp.DemoAttiva Then
            formatTest.Alignment = StringAlignment.Center
            formatTest.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font1, Brushes.Red, rectF1, formatTest)
        End If


        ' Both alignments are reset to centred because the DEMO branch may have switched the line
        ' alignment to Far, and all header captions rely on centring.
        formatTest.Alignment = StringAlignment.Center
        formatTest.LineAlignment = StringAlignment.Center
        rectF1 = New RectangleF(rctQuote.X, rctQuote.Y, rctQuote.Width, rctQuote.Height)
        g.DrawString("Quote", font1, brushScritte, rectF1, formatTest)
        g.DrawRectangle(pen1, rctQuote)

        rectF1 = New RectangleF(rctMayRix.X, rctMayRix.Y, rctMayRix.Width, rctMayRix.Height)
        g.DrawString("Mayne e Rix", font1, brushScritte, rectF1, formatTest)
        g.DrawRectangle(pen1, rctMayRix)

        rectF1 = New RectangleF(rctImaTom.X, rctImaTom.Y, rctImaTom.Width, rctImaTom.Height)
        g.DrawString("Imai e Tomaichi", font1, brushScritte, rectF1, formatTest)
        g.DrawRectangle(pen1, rctImaTom)

        rectF1 = New RectangleF(rctMedia.X, rctMedia.Y, rctMedia.Width, rctMedia.Height)
        g.DrawString("Media", font1, brushScritte, rectF1, formatTest)
        g.DrawRectangle(pen1, rctMedia)

        ' With no result levels the sheet stops after the header, since the scale below indexes
        ' gs_risz(gs_numris - 1) and needs at least one entry. The red message fills a fixed
        ' 200-pixel box across the full width, and the resources are released here because the
        ' cleanup at the end is skipped.
        If gs_numris <= 0 Then
            rectF1 = New RectangleF(rctQuote.X, rctQuote.Bottom, rctRif.Width, 200)
            g.DrawString("Calcoli non eseguiti", font1, Brushes.Red, rectF1, formatTest)
            g.DrawRectangle(pen1, Rectangle.Round(rectF1))
            font1.Dispose()
            pen1.Dispose()
            pen2.Dispose()
            brushScritte.Dispose()
            formatTest.Dispose()
            Exit Sub
        End If

        font1.Dispose()
        pen1.Dispose()


        ' Pixels per level unit: the span from the first to the last level, plus one gs_pascal
        ' step for the last row. Example: a column 480 high, gs_risz(0) = 0, last level -9.8 and
        ' gs_pascal = 0.2 give 480 / 10 = 48. gs_risz is read as decreasing, because gs_risz(0) -
        ' gs_risz(i) is the downward offset of level i.
        Dim ipc As Single = rctTitolo.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
        'disegno della griglia
        font1 = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        ' Near line alignment puts each label at the top of its row, while the line drawn
        ' afterwards marks the row's bottom edge.
        formatTest.Alignment = StringAlignment.Center
        formatTest.LineAlignment = StringAlignment.Near

        ' Each level gets its own row, running from that level to the next one; the last row has
        ' no next level, so it is one gs_pascal step high.
        If gs_pundov = TipoOrizz.cpass Then 'campionamento con punto definito
            For i = 0 To gs_numris - 1
                If i <> gs_numris - 1 Then
                    ' Example with ipc = 48: for gs_risz(3) = -0.6 and gs_risz(4) = -0.8, the row
                    ' starts 0.6 × 48 = 28.8 pixels below the column top and is 0.2 × 48 = 9.6
                    ' pixels high.
                    rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, (gs_risz(i) - gs_risz(i + 1)) * ipc)
                Else
                    rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, gs_pascal * ipc)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), font1, brushScritte, rectF1, formatTest)
                g.DrawLine(pen2, rectF1.Left, rectF1.Bottom, rectF1.Right, rectF1.Bottom)
            Next
        ElseIf gs_pundov = 1 Then   'di intervallo
            ' For gs_pundov = 1, label density depends on gs_pascal: above 0.5 every level is
            ' labelled as in the branch above, above 0.1 up to 0.5 every fourth level, and at
            ' exactly 0.1 every fifth. Other values of gs_pascal or gs_pundov match no branch, and
            ' the column gets no labels.
            If gs_pascal > 0.5 Then
                For i = 0 To gs_numris - 1
                    If i <> gs_numris - 1 Then
                        rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, (gs_risz(i) - gs_risz(i + 1)) * ipc)
                    Else
                        rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, gs_pascal * ipc)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), font1, brushScritte, rectF1, formatTest)
                    g.DrawLine(pen2, rectF1.Left, rectF1.Bottom, rectF1.Right, rectF1.Bottom)
                Next
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                For i = 0 To gs_numris - 1
                    ' Labelled rows start at levels 0, 4, 8 and so on; the levels in between are
                    ' skipped, so labels at fine spacing do not crowd each other.
                    If i Mod 4 = 0 Then
                        If i = 0 Then
                            ' The label row for i = 0 spans four steps, so the labelled rows do
                            ' not overlap. With fewer than five levels it spans the whole column.
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, If(gs_numris > 4, (gs_risz(i) - gs_risz(i + 4)) * ipc, rctTitolo.Height))
                        ElseIf i <> gs_numris - 1 Then
                            ' For i of 4 or more, gs_risz(i - 3) - gs_risz(i + 1) spans four steps
                            ' when the spacing is even, so the row reaches the next labelled
                            ' level. With gs_pascal = 0.25 and ipc = 48 that is 4 × 0.25 × 48 = 48
                            ' pixels.
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * ipc)
                        Else
                            ' Reached only when the last level index is a multiple of four; as in
                            ' the other branches, that row is one step high.
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, gs_pascal * ipc)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font1, brushScritte, rectF1, formatTest)
                        g.DrawLine(pen2, rectF1.Left, rectF1.Bottom, rectF1.Right, rectF1.Bottom)
                    End If
                Next
            ElseIf gs_pascal = 0.1 Then
                For i = 0 To gs_numris - 1
                    ' Every fifth level is labelled. The row for i = 0 spans five steps, or the
                    ' whole column when there are fewer than six levels.
                    If i Mod 5 = 0 Then
                        If i = 0 Then
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, If(gs_numris > 5, (gs_risz(i) - gs_risz(i + 5)) * ipc, rctTitolo.Height))
                        ElseIf i <> gs_numris - 1 Then
                            ' Same scheme as the every-fourth branch with a stride of five:
                            ' gs_risz(i - 4) - gs_risz(i + 1) covers five steps, so with gs_pascal
                            ' = 0.1 and ipc = 48 each labelled row is 24 pixels high.
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * ipc)
                        Else
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, gs_pascal * ipc)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font1, brushScritte, rectF1, formatTest)
                        g.DrawLine(pen2, rectF1.Left, rectF1.Bottom, rectF1.Right, rectF1.Bottom)
                    End If
                Next
            End If
        End If

        font1.Dispose()
        ' pen1 was disposed after the header, so a new pen is created for the column borders drawn
        ' from here on.
        pen1 = New Pen(Color.Black, 2.0)
        g.DrawRectangle(pen1, rctTitolo)

        ' Each method column plots its series only when its flag is set; otherwise a placeholder
        ' fills the rectangle. The border is drawn after either one, so it stays on top of the
        ' plot.
        If gs_cpt_G_mayrix Then
            DisegnaGrafico(gs_riscpt_G_mayrix, rctDataMayRix, g, Color.FromArgb(255, 231, 0, 106))
        Else
            DisegnaGraficoNonDisponibile(rctDataMayRix, g)
        End If
        g.DrawRectangle(pen1, rctDataMayRix)

        If gs_cpt_G_imatom Then
            DisegnaGrafico(gs_riscpt_G_imatom, rctDataImaTom, g, Color.FromArgb(255, 245, 108, 101))
        Else
            DisegnaGraficoNonDisponibile(rctDataImaTom, g)
        End If
        g.DrawRectangle(pen1, rctDataImaTom)

        ' Media is shown when at least one method produced results, and it plots gs_riscpt_G_medio
        ' whichever of the two methods did.
        If gs_cpt_G_mayrix = False And gs_cpt_G_imatom = False Then
            DisegnaGraficoNonDisponibile(rctDataMedia, g)
        Else
            DisegnaGrafico(gs_riscpt_G_medio, rctDataMedia, g, Color.FromArgb(255, 255, 182, 108))
        End If
        g.DrawRectangle(pen1, rctDataMedia)

        brushScritte.Dispose()
        pen2.Dispose()
        pen1.Dispose()
        formatTest.Dispose()

    End Sub

    ''' <summary>
    ''' Renders the shear-modulus sheet to a JPEG at path nf, lar by alt pixels. Using disposes the
    ''' Graphics before Save, so all drawing is finished on the bitmap, and Finally disposes the
    ''' bitmap even when drawing or saving throws.
    ''' </summary>
    Public Sub SalvaDisegnoCptG(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim testImage As Image

        testImage = New Bitmap(lar, alt)
        Try
            Using g As Graphics = Graphics.FromImage(testImage)
                ' A new bitmap starts with transparent pixels and JPEG has no alpha channel, so
                ' the background is painted white first.
                g.Clear(Color.White)
                ' The drawing area is the whole image, so the sheet's 10-pixel margin is measured
                ' from the image edges.
                DisegnaCptG(g, New Rectangle(0, 0, testImage.Width, testImage.Height))
            End Using
            testImage.Save(nf, ImageFormat.Jpeg)
        Finally
            testImage.Dispose()
        End Try

    End Sub

#End Region

#Region "Disegna CPT coesione non drenata"

    ''' <summary>
    ''' Draws the undrained-resistance sheet, with the same banner, header and level column as
    ''' DisegnaCptG but four method columns. Two methods plot a minimum and a maximum series. Each
    ''' method column shows a no-clay placeholder when its second flag is false.
    ''' </summary>
    Public Sub DisegnaCptCu(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim rctRif As Rectangle

        Dim brush1 As Brush
        Dim brushScritte As Brush = New SolidBrush(Color.DarkBlue)
        Dim font1 As Font
        Dim i As Integer
        Dim pen1 As Pen
        Dim pen2 As Pen = New Pen(Color.DarkBlue)
        Dim formatTest As New StringFormat(StringFormatFlags.LineLimit)

        Dim rectF1 As RectangleF

        Dim rctTitolo, rctQuote As Rectangle

        Dim rctLevBal As Rectangle
        Dim rctLevAgi As Rectangle
        Dim rctLumeId As Rectangle
        Dim rctMedia As Rectangle

        rctRif = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 10)
        ' Example with rf width 820: rctRif is 800 wide, Quote is 800 / 6 = 133.33 rounded to 133,
        ' and each of the next three columns is (800 - 133) / 4 = 166.75 rounded to 167.
        rctQuote = New Rectangle(rctRif.X, rctRif.Bottom + 10, rctRif.Width / 6, rf.Height / 12)
        rctLevBal = New Rectangle(rctQuote.Right, rctQuote.Top, (rctRif.Width - rctQuote.Width) / 4, rctQuote.Height)
        rctLevAgi = New Rectangle(rctLevBal.Right, rctQuote.Top, (rctRif.Width - rctQuote.Width) / 4, rctQuote.Height)
        rctLumeId = New Rectangle(rctLevAgi.Right, rctQuote.Top, (rctRif.Width - rctQuote.Width) / 4, rctQuote.Height)
        ' Media takes the rest, 810 - (143 + 3 × 167) = 166 in the example, so the header row ends
        ' exactly at the banner edge.
        rctMedia = New Rectangle(rctLumeId.Right, rctQuote.Top, rctRif.Right - rctLumeId.Right, rctQuote.Height)

        rctTitolo = New Rectangle(rctQuote.X, rctQuote.Bottom, rctQuote.Width, rf.Bottom - 10 - rctQuote.Bottom)


        Dim rctDataLevBal, rctDataLevAgi, rctDataLumeId, rctDataMedia As Rectangle
        rctDataLevBal = New Rectangle(rctLevBal.X, rctLevBal.Bottom, rctLevBal.Width, rf.Bottom - 10 - rctLevBal.Bottom)
        rctDataLevAgi = New Rectangle(rctLevAgi.X, rctLevAgi.Bottom, rctLevAgi.Width, rf.Bottom - 10 - rctLevAgi.Bottom)
        rctDataLumeId = New Rectangle(rctLumeId.X, rctLumeId.Bottom, rctLumeId.Width, rf.Bottom - 10 - rctLumeId.Bottom)
        rctDataMedia = New Rectangle(rctMedia.X, rctMedia.Bottom, rctMedia.Width, rf.Bottom - 10 - rctMedia.Bottom)

        pen1 = New Pen(Color.Black, 2.0)

        brush1 = New LinearGradientBrush(rctRif, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brush1, rctRif)
        brush1.Dispose()

        ' The title font is one fifth of the banner height, smaller than the 1/4.5 ratio of the
        ' shear-modulus sheet, which has a shorter title.
        font1 = New Font("Times new roman", rctRif.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)
        formatTest.Alignment = StringAlignment.Center
        formatTest.LineAlignment = StringAlignment.Center
        rectF1 = New RectangleF(rctRif.X, rctRif.Y, rctRif.Width, rctRif.Height)
        g.DrawString("Risultati Resistenza non Drenata per la prova C.P.T. " & umis_tens_scritta, font1, brushScritte, rectF1, formatTest)
        font1.Dispose()

        g.DrawRectangle(pen1, rctRif)

        ' Header captions use 1/5.5 of the header height to fit the longer captions in the
        ' narrower quarter columns.
        font1 = New Font("Times new roman", rctQuote.Height / 5.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pen1.Dispose()
        pen1 = New Pen(Color.Black, 2.0)

        ' As in DisegnaCptG, rectF1 still holds the banner rectangle here, so the mark goes at the
        ' banner's bottom centre.
        If g_dp.DemoAttiva Then
            formatTest.Alignment = StringAlignment.Center
            formatTest.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font1, Brushes.Red, rectF1, formatTest)
        End If


        formatTest.Alignment = StringAlignment.Center
        formatTest.LineAlignment = StringAlignment.Center
        rectF1 = New RectangleF(rctQuote.X, rctQuote.Y, rctQuote.Width, rctQuote.Height)
        g.DrawString("Quote", font1, brushScritte, rectF1, formatTest)
        g.DrawRectangle(pen1, rctQuote)

        rectF1 = New RectangleF(rctLevBal.X, rctLevBal.Y, rctLevBal.Width, rctLevBal.Height)
        g.DrawString("Levadoux e Baligh", font1, brushScritte, rectF1, formatTest)
        g.DrawRectangle(pen1, rctLevBal)


        rectF1 = New RectangleF(rctLevAgi.X, rctLevAgi.Y, rctLevAgi.Width, rctLevAgi.Height)
        g.DrawString("Raccomandazioni AGI", font1, brushScritte, rectF1, formatTest)
        g.DrawRectangle(pen1, rctLevAgi)

        rectF1 = New RectangleF(rctLumeId.X, rctLumeId.Y, rctLumeId.Width, rctLumeId.Height)
        g.DrawString("Lumne e Eide", font1, brushScritte, rectF1, formatTest)
        g.DrawRectangle(pen1, rctLumeId)

        rectF1 = New RectangleF(rctMedia.X, rctMedia.Y, rctMedia.Width, rctMedia.Height)
        g.DrawString("Media", font1, brushScritte, rectF1, formatTest)
        g.DrawRectangle(pen1, rctMedia)

        ' Same early exit as in DisegnaCptG: without levels there is no scale, so a red message
        ' replaces the columns and everything is released before returning.
        If gs_numris <= 0 Then
            rectF1 = New RectangleF(rctQuote.X, rctQuote.Bottom, rctRif.Width, 200)
            g.DrawString("Calcoli non eseguiti", font1, Brushes.Red, rectF1, formatTest)
            g.DrawRectangle(pen1, Rectangle.Round(rectF1))
            font1.Dispose()
            pen1.Dispose()
            pen2.Dispose()
            brushScritte.Dispose()
            formatTest.Dispose()
            Exit Sub
        End If

        font1.Dispose()
        pen1.Dispose()

        ' Same scale and labelling rules as DisegnaCptG; the two sheets' level columns match only
        ' while these blocks are kept identical.
        Dim ipc As Single = rctTitolo.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
        'disegno della griglia
        font1 = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        formatTest.Alignment = StringAlignment.Center
        formatTest.LineAlignment = StringAlignment.Near

        If gs_pundov = TipoOrizz.cpass Then 'campionamento con punto definito
            For i = 0 To gs_numris - 1
                If i <> gs_numris - 1 Then
                    rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, (gs_risz(i) - gs_risz(i + 1)) * ipc)
                Else
                    rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, gs_pascal * ipc)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), font1, brushScritte, rectF1, formatTest)
                g.DrawLine(pen2, rectF1.Left, rectF1.Bottom, rectF1.Right, rectF1.Bottom)
            Next
        ElseIf gs_pundov = 1 Then   'di intervallo
            If gs_pascal > 0.5 Then
                For i = 0 To gs_numris - 1
                    If i <> gs_numris - 1 Then
                        rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, (gs_risz(i) - gs_risz(i + 1)) * ipc)
                    Else
                        rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, gs_pascal * ipc)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), font1, brushScritte, rectF1, formatTest)
                    g.DrawLine(pen2, rectF1.Left, rectF1.Bottom, rectF1.Right, rectF1.Bottom)
                Next
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                For i = 0 To gs_numris - 1
                    If i Mod 4 = 0 Then
                        If i = 0 Then
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, If(gs_numris > 4, (gs_risz(i) - gs_risz(i + 4)) * ipc, rctTitolo.Height))
                        ElseIf i <> gs_numris - 1 Then
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * ipc)
                        Else
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, gs_pascal * ipc)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font1, brushScritte, rectF1, formatTest)
                        g.DrawLine(pen2, rectF1.Left, rectF1.Bottom, rectF1.Right, rectF1.Bottom)
                    End If
                Next
            ElseIf gs_pascal = 0.1 Then
                For i = 0 To gs_numris - 1
                    If i Mod 5 = 0 Then
                        If i = 0 Then
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, If(gs_numris > 5, (gs_risz(i) - gs_risz(i + 5)) * ipc, rctTitolo.Height))
                        ElseIf i <> gs_numris - 1 Then
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * ipc)
                        Else
                            rectF1 = New RectangleF(rctTitolo.Left, rctTitolo.Top + (gs_risz(0) - gs_risz(i)) * ipc, rctTitolo.Width, gs_pascal * ipc)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font1, brushScritte, rectF1, formatTest)
                        g.DrawLine(pen2, rectF1.Left, rectF1.Bottom, rectF1.Right, rectF1.Bottom)
                    End If
                Next
            End If
        End If

        font1.Dispose()
        pen1 = New Pen(Color.Black, 2.0)
        g.DrawRectangle(pen1, rctTitolo)

        ' Each method column has three outcomes: with results and the clay flag set, the minimum
        ' and maximum series are drawn in two colours; with results but no clay flag, the no-clay
        ' placeholder is drawn; with no results, the not-available placeholder is drawn.
        If gs_cpt_Su_levbal Then
            If gs_cpt_Sulevbal_siarg Then
                DisegnaGraficoMinMaxDouble(gs_riscpt_Sumin_levbal, gs_riscpt_Sumax_levbal, rctDataLevBal, g, Color.FromArgb(255, 12, 47, 216), Color.FromArgb(255, 88, 14, 210))
            Else
                DisegnaGraficoNoArgilla(rctDataLevBal, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rctDataLevBal, g)
        End If
        g.DrawRectangle(pen1, rctDataLevBal)

        If gs_cpt_su_agi77 Then
            If gs_cpt_suagi77_siarg Then
                DisegnaGraficoMinMaxDouble(gs_riscpt_Sumin_agi77, gs_riscpt_Sumax_agi77, rctDataLevAgi, g, Color.FromArgb(255, 144, 200, 35), Color.FromArgb(255, 53, 155, 63))
            Else
                DisegnaGraficoNoArgilla(rctDataLevAgi, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rctDataLevAgi, g)
        End If
        g.DrawRectangle(pen1, rctDataLevAgi)

        If gs_cpt_su_lumeid Then
            If gs_cpt_sulumeid_siarg Then
                ' Lumne e Eide has a single series, so the same array and colour are passed as
                ' both minimum and maximum.
                DisegnaGraficoMinMaxDouble(gs_riscpt_Su_lumeid, gs_riscpt_Su_lumeid, rctDataLumeId, g, Color.FromArgb(255, 230, 243, 7), Color.FromArgb(255, 230, 243, 7))
            Else
                DisegnaGraficoNoArgilla(rctDataLumeId, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rctDataLumeId, g)
        End If
        g.DrawRectangle(pen1, rctDataLumeId)


        ' Media depends only on the Levadoux e Baligh and AGI flags. The ElseIf is reached only
        ' when at least one of them is set. The plot also needs at least one of their clay flags,
        ' and gs_riscpt_Su_medio is passed as both bounds.
        If gs_cpt_Su_levbal = False And gs_cpt_su_agi77 = False Then
            DisegnaGraficoNonDisponibile(rctDataMedia, g)
        ElseIf gs_cpt_Su_levbal Or gs_cpt_su_agi77 Then
            If gs_cpt_Sulevbal_siarg Or gs_cpt_suagi77_siarg Then
                DisegnaGraficoMinMaxDouble(gs_riscpt_Su_medio, gs_riscpt_Su_medio, rctDataMedia, g, Color.FromArgb(255, 250, 208, 6), Color.FromArgb(255, 250, 208, 6))
            Else
                DisegnaGraficoNoArgilla(rctDataMedia, g)
            End If
        End If
        g.DrawRectangle(pen1, rctDataMedia)

        brushScritte.Dispose()
        pen2.Dispose()
        pen1.Dispose()
        formatTest.Dispose()

    End Sub

    ''' <summary>
    ''' JPEG export of the undrained-resistance sheet, built the same way as SalvaDisegnoCptG: white
    ''' background, drawing over the whole bitmap, Graphics released before Save, and the bitmap
    ''' released in Finally.
    ''' </summary>
    Public Sub SalvaDisegnoCptSu(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim testImage As Image

        testImage = New Bitmap(lar, alt)
        Try
            Using g As Graphics = Graphics.FromImage(testImage)
                g.Clear(Color.White)
                DisegnaCptCu(g, New Rectangle(0, 0, testImage.Width, testImage.Height))
            End Using
            testImage.Save(nf, ImageFormat.Jpeg)
        Finally
            testImage.Dispose()
        End Try

    End Sub
#End Region

End Module

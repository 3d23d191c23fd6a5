' Renders relative density result sheets with System.Drawing. DisegnaDpDr lays out a title band, a
' header row with five method columns and an average column, a depth column, and one plotting
' strip under each header. DisegnaDP builds the same kind of sheet with a single result column for
' the penetrometer test. Both read shared module state (gs_numris, gs_risz, gs_pascal, gs_pundov
' and the result arrays) and hand each strip to DisegnaGrafico or to a placeholder routine.
' SalvaDisegnoDpDr draws DisegnaDpDr onto an in-memory bitmap and saves it as a JPEG, and
' DisegnaGraficoNdp2 plots a blow-count profile against gs_zdp with a labelled grid.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Module ModuloDisegna

    ''' <summary>
    ''' Draws the multi-method sheet inside rf with a 10 pixel margin. Every rectangle below is
    ''' derived from rf, so a different rf rescales the whole layout. Drawing objects are disposed
    ''' at both exits, including the early one taken when there are no results.
    ''' </summary>
    Public Sub DisegnaDpDr(g As Graphics, rf As Rectangle)

        ' titolo
        Dim titolo As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, CInt(rf.Height / 10))

        ' intestazioni tabella
        Dim intest As New Rectangle(titolo.X, titolo.Bottom() + 10, CInt(titolo.Width / 8), CInt(rf.Height / 12))
        ' Each of the five method columns gets one sixth of the width left after the depth column.
        ' Example: with rf at X 0 and width 820, titolo runs from 10 to 810 and intest is 100
        ' wide, ending at 110. The five columns are each CInt(700/6) = 117 wide and end at 695.
        Dim qskempt As New Rectangle(intest.Right(), intest.Top(), CInt((titolo.Width - intest.Width()) / 6), intest.Height())
        Dim qgibhol As New Rectangle(qskempt.Right(), intest.Top(), CInt((titolo.Width - intest.Width()) / 6), intest.Height())
        Dim qmeyerh As New Rectangle(qgibhol.Right(), intest.Top(), CInt((titolo.Width - intest.Width()) / 6), intest.Height())
        Dim qbazaraa As New Rectangle(qmeyerh.Right(), intest.Top(), CInt((titolo.Width - intest.Width()) / 6), intest.Height())
        Dim qschmeza As New Rectangle(qbazaraa.Right(), intest.Top(), CInt((titolo.Width - intest.Width()) / 6), intest.Height())
        ' qmedia is not a fixed sixth but takes whatever width remains, so the header row ends
        ' exactly at titolo.Right despite rounding. In the 820 pixel example it runs from 695 to
        ' 810, 115 wide.
        Dim qmedia As New Rectangle(qschmeza.Right(), intest.Top(), titolo.Right() - qschmeza.Right(), intest.Height())

        ' quote
        Dim quote As New Rectangle(intest.X, intest.Bottom, intest.Width, rf.Bottom - 10 - intest.Bottom)

        ' calcoli
        Dim qskempt_sigma As New Rectangle(qskempt.X, qskempt.Bottom, qskempt.Width, rf.Bottom - 10 - qskempt.Bottom)
        ' Each strip sits directly under its header and runs down to 10 pixels above rf.Bottom. It
        ' shares its header's X and width, so the plotted graphs line up with the column titles.
        Dim qgibhol_sigma As New Rectangle(qgibhol.X, qgibhol.Bottom, qgibhol.Width, rf.Bottom - 10 - qgibhol.Bottom)
        Dim qmeyerh_sigma As New Rectangle(qmeyerh.X, qmeyerh.Bottom, qmeyerh.Width, rf.Bottom - 10 - qmeyerh.Bottom)
        Dim qbazaraa_sigma As New Rectangle(qbazaraa.X, qbazaraa.Bottom, qbazaraa.Width, rf.Bottom - 10 - qbazaraa.Bottom)
        Dim qschmeza_sigma As New Rectangle(qschmeza.X, qschmeza.Bottom, qschmeza.Width, rf.Bottom - 10 - qschmeza.Bottom)
        Dim qmedia_sigma As New Rectangle(qmedia.X, qmedia.Bottom, qmedia.Width, rf.Bottom - 10 - qmedia.Bottom)

        ' matita
        Dim matita As New Pen(Color.DarkBlue)

        ' sfondo inizio
        Dim formato As New StringFormat(System.Drawing.StringFormatFlags.LineLimit)
        Dim matitagriglia As New Pen(Color.Black, 2.0F)
        ' The gradient is bound to the title rectangle, so the brush is only used for that band
        ' and is disposed right after the fill.
        Dim bgrad As New LinearGradientBrush(titolo, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)

        g.FillRectangle(bgrad, titolo)
        bgrad.Dispose()

        ' titolo
        Dim f As New Font("Times new roman", CSng(titolo.Height / 4), FontStyle.Regular, GraphicsUnit.Pixel)
        Dim rectf As RectangleF
        Dim textbrush As Brush = New SolidBrush(Color.DarkBlue)

        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Center
        rectf = New RectangleF(titolo.X, titolo.Y, titolo.Width, titolo.Height)

        ' Only the S.P.T. and D.P. test types produce a title text. Any other gs_punpro value
        ' leaves the band with just its gradient and border.
        If gs_punpro = DalreZa.Module1.TipoProva.spt Then
            g.DrawString("Risultati Densità Relativa per la prova S.P.T. [%]", f, textbrush, rectf, formato)
        ElseIf gs_punpro = DalreZa.Module1.TipoProva.dp Then
            g.DrawString("Risultati Densità Relativa per la prova D.P. [%]", f, textbrush, rectf, formato)
        End If

        f.Dispose()

        g.DrawRectangle(matitagriglia, titolo)

        ' disegno la griglia
        f = New Font("Times new roman", CSng(intest.Height / 6), FontStyle.Regular, GraphicsUnit.Pixel)
        matitagriglia.Dispose()
        matitagriglia = New Pen(Color.Black, 2.0F)

        ' test demo
        If g_dp.DemoAttiva Then
            formato.Alignment = StringAlignment.Center
            formato.LineAlignment = StringAlignment.Far
            ' rectf still holds the title rectangle at this point. The demo notice is therefore
            ' bottom-aligned inside the title band, drawn with the smaller header font.
            g.DrawString("Versione DEMO", f, Brushes.Red, rectf, formato)
        End If

        ' Alignment is reset to centred because the demo branch may have switched LineAlignment to
        ' Far.
        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Center
        rectf = New RectangleF(intest.X, intest.Y, intest.Width, intest.Height)
        g.DrawString("Quote", f, textbrush, rectf, formato)
        g.DrawRectangle(matitagriglia, intest)

        rectf = New RectangleF(qskempt.X, qskempt.Y, qskempt.Width, qskempt.Height)
        g.DrawString("Skempton", f, textbrush, rectf, formato)
        g.DrawRectangle(matitagriglia, qskempt)

        rectf = New RectangleF(qgibhol.X, qgibhol.Y, qgibhol.Width, qgibhol.Height)
        g.DrawString("Gibbs & Holts", f, textbrush, rectf, formato)
        g.DrawRectangle(matitagriglia, qgibhol)

        rectf = New RectangleF(qmeyerh.X, qmeyerh.Y, qmeyerh.Width, qmeyerh.Height)
        g.DrawString("Meyerhof", f, textbrush, rectf, formato)
        g.DrawRectangle(matitagriglia, qmeyerh)

        rectf = New RectangleF(qbazaraa.X, qbazaraa.Y, qbazaraa.Width, qbazaraa.Height)
        g.DrawString("Bazaraa", f, textbrush, rectf, formato)
        g.DrawRectangle(matitagriglia, qbazaraa)

        rectf = New RectangleF(qschmeza.X, qschmeza.Y, qschmeza.Width, qschmeza.Height)
        g.DrawString("Schultze & Mezembach", f, textbrush, rectf, formato)
        g.DrawRectangle(matitagriglia, qschmeza)

        rectf = New RectangleF(qmedia.X, qmedia.Y, qmedia.Width, qmedia.Height)
        g.DrawString("Media", f, textbrush, rectf, formato)
        g.DrawRectangle(matitagriglia, qmedia)

        ' se non ho eseguito disegno ed esco in uscita
        If gs_numris <= 0 Then
            ' This exit has to come before scalaconv, which reads gs_risz(gs_numris - 1); with no
            ' results that index would be -1. The message spans the full table width below the
            ' headers with a fixed 200 pixel height, and all drawing objects are released before
            ' leaving.
            rectf = New RectangleF(intest.X, intest.Bottom, titolo.Width, 200.0F)
            g.DrawString("Calcoli non eseguiti", f, Brushes.Red, rectf, formato)
            g.DrawRectangle(matitagriglia, Rectangle.Round(rectf))
            f.Dispose()
            matitagriglia.Dispose()
            matita.Dispose()
            textbrush.Dispose()
            formato.Dispose()
            Exit Sub
        End If

        ' disegno le quote
        f.Dispose()
        ' The grid pen is released here and recreated after the depth labels; only matita draws
        ' the row separators in between.
        matitagriglia.Dispose()
        ' Gives pixels per depth unit: the span from the first to the last result plus one extra
        ' step, so the last row still gets a band of its own. Example: gs_risz(0) = 0, last value
        ' -4.5 and gs_pascal 0.5 give a span of 5. A 500 pixel column then gives 100 pixels per
        ' unit.
        Dim scalaconv As Single = CSng(quote.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal))
        ' Depth labels use a fixed 15 pixel font, while the header fonts scale with the sheet
        ' height.
        f = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Near
        Dim i As Integer
        ' TipoOrizz.cpass labels every row, and the value 1 thins the labels according to the step
        ' gs_pascal. Any other gs_pundov value leaves the depth column with only its border.
        If gs_pundov = TipoOrizz.cpass Then
            ' solo intervallo
            For i = 0 To gs_numris - 1
                ' verifico che non sia l'ultima riga
                If i = gs_numris - 1 Then
                    ' A row's top is offset by how far its value lies below gs_risz(0), so values
                    ' falling with the index stack downward. The last row has no successor, so its
                    ' height is one step, gs_pascal.
                    rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, gs_pascal * scalaconv)
                Else
                    ' Inner rows span the gap to the next value, so uneven spacing in gs_risz
                    ' gives uneven row heights.
                    rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i) - gs_risz(i + 1)) * scalaconv)
                End If
                ' Each label sits at the top of its box, because LineAlignment is Near. The
                ' separator is drawn along the box's bottom edge.
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, textbrush, rectf, formato)
                g.DrawLine(matita, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
            Next i
        ElseIf gs_pundov = 1 Then
            ' quote e intervalli
            If gs_pascal > 0.5 Then
                ' qualsiasi valore di passo
                For i = 0 To gs_numris - 1
                    ' verifico che non sia l'ultima riga
                    If i <> gs_numris - 1 Then
                        ' Steps above 0.5 are coarse enough to label every row, the same as in the
                        ' cpass layout.
                        rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i) - gs_risz(i + 1)) * scalaconv)
                    Else
                        rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, gs_pascal * scalaconv)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, textbrush, rectf, formato)
                    g.DrawLine(matita, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
                Next i
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                ' solo quote 0.3 0.4 0.5
                For i = 0 To gs_numris - 1
                    ' Only every fourth row gets a label and a line. The first box spans rows 0 to
                    ' 4, or to the last row when there are fewer.
                    If i Mod 4 = 0 Then
                        If i = 0 Then
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i) - gs_risz(Math.Min(i + 4, gs_numris - 1))) * scalaconv)
                        ElseIf i <> gs_numris - 1 Then
                            ' Example: for i = 8 the height is gs_risz(5) - gs_risz(9), which is
                            ' four steps when the spacing is uniform. The box still starts at row
                            ' 8's own position.
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * scalaconv)
                        Else
                            ' An index that is both a multiple of 4 and the last row falls back to
                            ' a one-step height, as there is no gs_risz(i + 1).
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, gs_pascal * scalaconv)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, textbrush, rectf, formato)
                        g.DrawLine(matita, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
                    End If
                Next i
            ElseIf gs_pascal = 0.1 Then
                ' solo quote 0.5 1 1.5
                For i = 0 To gs_numris - 1
                    ' With a 0.1 step, every fifth row is labelled, one label per 0.5 of depth.
                    ' The first box reads at most gs_risz(5). A step below 0.1 matches no branch, so no
                    ' labels or row lines are drawn.
                    If i Mod 5 = 0 Then
                        If i = 0 Then
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i) - gs_risz(Math.Min(i + 5, gs_numris - 1))) * scalaconv)
                        ElseIf i <> gs_numris - 1 Then
                            ' Example: for i = 10 the height is gs_risz(6) - gs_risz(11), five
                            ' steps with uniform spacing. The last index instead uses one step,
                            ' because i + 1 would fall outside the results.
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * scalaconv)
                        Else
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, gs_pascal * scalaconv)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, textbrush, rectf, formato)
                        g.DrawLine(matita, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
                    End If
                Next i
            End If
        End If
        f.Dispose()

        ' bordi default per grafici
        matitagriglia = New Pen(Color.Black, 2.0F)
        ' Each border is drawn after its column's content, so the 2 pixel frame stays on top of
        ' whatever was drawn inside.
        g.DrawRectangle(matitagriglia, quote)

        ' disegno grafico skempton sabbia
        If gs_spt_dr_skempt Then
            ' Skempton has three outcomes: a plot of gs_risspt_dr_skempt when the method is
            ' enabled and its sand flag is set, the no-sand panel when it is enabled without that
            ' flag, and the not-available panel when it is disabled. The Schultze & Mezembach
            ' column below follows the same pattern with its own flags.
            If gs_spt_drskempt_sisab Then
                DisegnaGrafico(gs_risspt_dr_skempt, qskempt_sigma, g, Color.FromArgb(255, 170, 0, 0))
            Else
                ' disegno grafico silt
                DisegnaGraficoNoSabbia(qskempt_sigma, g)
            End If
        Else
            ' disegno indisponibile
            DisegnaGraficoNonDisponibile(qskempt_sigma, g)
        End If
        g.DrawRectangle(matitagriglia, qskempt_sigma)

        ' disegno grafico gheads e hols
        If gs_spt_dr_gibhol Then
            ' Gibbs & Holts, Meyerhof and Bazaraa have no sand flag, so each is either plotted in
            ' its own fixed colour or marked not available.
            DisegnaGrafico(gs_risspt_dr_gibhol, qgibhol_sigma, g, Color.FromArgb(255, 255, 0, 0))
        Else
            ' disegno indisponibile
            DisegnaGraficoNonDisponibile(qgibhol_sigma, g)
        End If
        g.DrawRectangle(matitagriglia, qgibhol_sigma)

        ' disegno grafico meyerhof
        If gs_spt_dr_meyerh Then
            DisegnaGrafico(gs_risspt_dr_meyerh, qmeyerh_sigma, g, Color.FromArgb(255, 255, 77, 32))
        Else
            ' disegno indisponibile
            DisegnaGraficoNonDisponibile(qmeyerh_sigma, g)
        End If
        g.DrawRectangle(matitagriglia, qmeyerh_sigma)

        ' disegno grafico bazaraa
        If gs_spt_dr_bazara Then
            DisegnaGrafico(gs_risspt_dr_bazara, qbazaraa_sigma, g, Color.FromArgb(255, 255, 130, 32))
        Else
            ' disegno indisponibile
            DisegnaGraficoNonDisponibile(qbazaraa_sigma, g)
        End If
        g.DrawRectangle(matitagriglia, qbazaraa_sigma)

        ' disegno grafico schultze & mezembach sabbia
        If gs_spt_dr_scmeze Then
            If gs_spt_drscmeze_sisab Then
                DisegnaGrafico(gs_risspt_dr_scmeze, qschmeza_sigma, g, Color.FromArgb(255, 255, 225, 30))
            Else
                DisegnaGraficoNoSabbia(qschmeza_sigma, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(qschmeza_sigma, g)
        End If
        g.DrawRectangle(matitagriglia, qschmeza_sigma)

        ' disegno media pesata
        If gs_spt_dr_skempt = False And gs_spt_dr_meyerh = False And gs_spt_dr_bazara = False And gs_spt_dr_scmeze = False Then
            ' The average column shows the not-available panel only when the Skempton, Meyerhof,
            ' Bazaraa and Schultze & Mezembach flags are all False. In every other case
            ' gs_risspt_dr_medio is plotted.
            DisegnaGraficoNonDisponibile(qmedia_sigma, g)
        Else
            DisegnaGrafico(gs_risspt_dr_medio, qmedia_sigma, g, Color.FromArgb(255, 255, 255, 0))
        End If
        g.DrawRectangle(matitagriglia, qmedia_sigma)

        textbrush.Dispose()
        matita.Dispose()
        matitagriglia.Dispose()
        formato.Dispose()

    End Sub

    ''' <summary>
    ''' Plots the ndp values as a polyline inside rd and overlays at most six labelled vertical grid
    ''' lines. The horizontal scale comes from the largest value, and the vertical position from
    ''' gs_zdp and gs_scala. It reads gs_numdp entries from ndp and from gs_zdp.
    ''' </summary>
    Public Sub DisegnaGraficoNdp2(ndp() As Integer, rd As Rectangle, g As Graphics, col As Color)

        ' dpmax starts at 0, so it ends as the largest positive value. dpmin is used only as the
        ' starting index of the scan.
        Dim dpmax As Integer = 0
        Dim dpmin As Integer = 0
        Dim i, j, numdiv As Integer

        ' The scan starts at index 0, so ndp(0) also sets the horizontal scale.
        For i = dpmin To gs_numdp - 1
            If ndp(i) > dpmax Then dpmax = ndp(i)
        Next i

        ' Nothing is drawn when every scanned value is zero or negative, or when gs_numdp is 0 or
        ' less.
        If dpmax <= 0 Then Exit Sub

        ' Pixels per ndp unit, chosen so the largest value reaches rd.Right. Example: a 90 pixel
        ' wide strip with dpmax 30 gives 3 pixels per unit.
        Dim dpscala As Single = CSng(rd.Width / dpmax)
        Dim scala As Single = CSng(gs_scala)

        ' disegno linee dp
        Dim matitadp As New Pen(Color.FromArgb(255, 113, 255, 113), 0.5)
        For i = 0 To gs_numdp - 2
            ' x is rd.Left plus the value times dpscala; y is rd.Top minus gs_zdp times gs_scala,
            ' so the vertical position depends on gs_zdp rather than on rd's height. With fewer
            ' than two points the loop does not run.
            g.DrawLine(matitadp, rd.Left + ndp(i) * dpscala, rd.Top - CSng(gs_zdp(i)) * scala, rd.Left + ndp(i + 1) * dpscala, rd.Top - CSng(gs_zdp(i + 1)) * scala)
        Next i
        matitadp.Dispose()

        ' disegno griglia
        Dim passo As Single
        ' The grid step grows with dpmax so that the number of divisions stays small. Example:
        ' dpmax 30 falls in the 25 to 40 band and gets a step of 10.
        If dpmax <= 2 Then
            passo = 0.5
        ElseIf dpmax > 2 And dpmax <= 4 Then
            passo = 1
        ElseIf dpmax > 4 And dpmax <= 10 Then
            passo = 2
        ElseIf dpmax > 10 And dpmax <= 16 Then
            passo = 4
        ElseIf dpmax > 16 And dpmax <= 25 Then
            passo = 5
        ElseIf dpmax > 25 And dpmax <= 40 Then
            passo = 10
        ElseIf dpmax > 40 And dpmax <= 80 Then
            passo = 20
        ElseIf dpmax > 80 And dpmax <= 100 Then
            passo = 25
        ElseIf dpmax > 100 And dpmax <= 180 Then
            passo = 40
        ElseIf dpmax > 180 Then
            passo = 60
        End If

        ' Example: dpmax 30 with a step of 10 gives 3 lines, at 10, 20 and 30. dpmax 400 with a
        ' step of 60 gives floor(6.67) = 6, which is also the cap applied on the next line.
        numdiv = CInt(Math.Floor(dpmax / passo))
        numdiv = Math.Min(numdiv, 6)

        ' griglia disegno
        Dim matita As New Pen(Color.Black, 0.1)
        Dim formato As New StringFormat
        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Near
        ' The label size is one ninth of the strip width in world units, so the labels scale with
        ' the strip rather than with the page.
        Dim f As New Font("Times new roman", CSng(rd.Width * 1 / 9), FontStyle.Regular, GraphicsUnit.World)
        Dim PuntoLabel As PointF

        For j = 1 To numdiv
            ' Grid lines start one eighth of the width below rd.Top. This leaves room above them
            ' for the labels, which are placed one sixty-fourth of the width below the top.
            g.DrawLine(matita, CSng(rd.Left + j * passo * dpscala), CSng(rd.Top + (rd.Width / 8)), CSng(rd.Left + j * passo * dpscala), CSng(rd.Bottom))
            PuntoLabel = New PointF(CSng(rd.Left + j * passo * dpscala), CSng(rd.Top + (rd.Width * 1 / 64)))
            ' Labels within a fortieth of the width of the right edge are skipped so they stay
            ' inside the strip. In the dpmax 30 example the line at 30 falls exactly on rd.Right
            ' and gets no label.
            If (rd.Right() - PuntoLabel.X) > rd.Width * 1 / 40 Then
                g.DrawString((j * passo).ToString, f, Brushes.DarkBlue, PuntoLabel, formato)
            End If
        Next j
        matita.Dispose()
        formato.Dispose()
        f.Dispose()

    End Sub

    ' Disegno grafico
    Public Sub SalvaDisegnoDpDr(nf As String, lar As Integer, alt As Integer)


        ' Draws the multi-method sheet on a new lar by alt bitmap, using the whole bitmap as the
        ' drawing area, and saves it as a JPEG at path nf.
        Dim bmpout As New Bitmap(lar, alt)
        Dim buffer As Graphics, g As Graphics

        buffer = Graphics.FromImage(bmpout)
        Try
            ' The canvas is cleared to white first, so any area DisegnaDpDr leaves unpainted comes
            ' out white in the saved image.
            buffer.Clear(Color.White)
            g = buffer
            Dim RettGrafica As New Rectangle(0, 0, bmpout.Width, bmpout.Height)

            ' griglia principale
            DisegnaDpDr(g, RettGrafica)

            ' Drawing and saving run inside Try, so the Graphics and the Bitmap are disposed in
            ' Finally even if either step throws.
            bmpout.Save(nf, ImageFormat.Jpeg)
        Finally
            buffer.Dispose()
            bmpout.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Draws the single-result sheet for the D.P. test with the same structure as DisegnaDpDr. Its
    ''' title band is taller, one eighth of the height, and its depth column is a quarter of the
    ''' width.
    ''' </summary>
    Public Sub DisegnaDP(g As Graphics, rf As Rectangle)

        ' titolo
        Dim titolo As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, CInt(rf.Height / 8))

        ' intestazioni tabella
        Dim intest As New Rectangle(titolo.X, titolo.Bottom() + 10, CInt(titolo.Width / 4), CInt(rf.Height / 12))
        ' The single result column takes all the width beside the depth column. Example: with rf
        ' width 820, titolo is 800 wide, intest 200 and qrisuno 600.
        Dim qrisuno As New Rectangle(intest.Right(), intest.Top(), titolo.Width - intest.Width(), intest.Height())

        ' quote
        Dim quote As New Rectangle(intest.X, intest.Bottom, intest.Width, rf.Bottom - 10 - intest.Bottom)

        ' calcoli
        Dim qrisuno_sigma As New Rectangle(qrisuno.X, qrisuno.Bottom, qrisuno.Width, rf.Bottom - 10 - qrisuno.Bottom)

        ' matita
        Dim matita As New Pen(Color.DarkBlue)

        ' sfondo inizio
        Dim formato As New StringFormat(System.Drawing.StringFormatFlags.LineLimit)
        Dim matitagriglia As New Pen(Color.Black, 2.0F)
        Dim bgrad As New LinearGradientBrush(titolo, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)

        g.FillRectangle(bgrad, titolo)
        bgrad.Dispose()

        ' titolo
        Dim f As New Font("Times new roman", CSng(titolo.Height / 5), FontStyle.Regular, GraphicsUnit.Pixel)
        Dim rectf As RectangleF
        Dim textbrush As Brush = New SolidBrush(Color.DarkBlue)

        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Center
        rectf = New RectangleF(titolo.X, titolo.Y, titolo.Width, titolo.Height)
        g.DrawString("Risultati Densità relativa per la prova D.P. [%]", f, textbrush, rectf, formato)
        f.Dispose()
        g.DrawRectangle(matitagriglia, titolo)

        ' disegno la griglia
        f = New Font("Times new roman", CSng(intest.Height / 4.5), FontStyle.Regular, GraphicsUnit.Pixel)
        matitagriglia.Dispose()
        matitagriglia = New Pen(Color.Black, 2.0F)

        ' test demo
        If g_dp.DemoAttiva Then
            formato.Alignment = StringAlignment.Center
            formato.LineAlignment = StringAlignment.Far
            ' As in DisegnaDpDr, rectf still holds the title band here, so the demo notice lands
            ' at the bottom of the title.
            g.DrawString("Versione DEMO", f, Brushes.Red, rectf, formato)
        End If

        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Center
        rectf = New RectangleF(intest.X, intest.Y, intest.Width, intest.Height)
        g.DrawString("Quote", f, textbrush, rectf, formato)
        g.DrawRectangle(matitagriglia, intest)

        rectf = New RectangleF(qrisuno.X, qrisuno.Y, qrisuno.Width, qrisuno.Height)
        ' The column header names the penetrometer type from gs_pundp. Any other value leaves the
        ' header text blank.
        If gs_pundp = TipoDP.dph Then
            g.DrawString("DPH", f, textbrush, rectf, formato)
        ElseIf gs_pundp = TipoDP.dpl Then
            g.DrawString("DPL", f, textbrush, rectf, formato)
        End If
        g.DrawRectangle(matitagriglia, qrisuno)

        ' se non ho eseguito disegno ed esco in uscita
        If gs_numris <= 0 Then
            ' This exit has to come before scalaconv for the same reason as in DisegnaDpDr: with
            ' no results gs_risz(gs_numris - 1) would read index -1.
            rectf = New RectangleF(intest.X, intest.Bottom, titolo.Width, 200.0F)
            g.DrawString("Calcoli non eseguiti", f, Brushes.Red, rectf, formato)
            g.DrawRectangle(matitagriglia, Rectangle.Round(rectf))
            f.Dispose()
            matitagriglia.Dispose()
            matita.Dispose()
            textbrush.Dispose()
            formato.Dispose()
            Exit Sub
        End If

        ' disegno le quote
        f.Dispose()
        matitagriglia.Dispose()
        ' Uses the same scale as DisegnaDpDr: the depth span plus one step, mapped onto the height
        ' of the depth column.
        Dim scalaconv As Single = CSng(quote.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal))
        f = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Near
        Dim i As Integer
        ' The depth labelling repeats DisegnaDpDr's layouts and is keyed on the same gs_pundov and
        ' gs_pascal values.
        If gs_pundov = TipoOrizz.cpass Then
            ' solo intervallo
            For i = 0 To gs_numris - 1
                ' verifico che non sia l'ultima riga
                If i <> gs_numris - 1 Then
                    rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i) - gs_risz(i + 1)) * scalaconv)
                Else
                    rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, gs_pascal * scalaconv)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, textbrush, rectf, formato)
                g.DrawLine(matita, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
            Next i
        ElseIf gs_pundov = 1 Then
            ' quote e intervalli
            If gs_pascal > 0.5 Then
                ' qualsiasi valore di passo
                For i = 0 To gs_numris - 1
                    ' verifico che non sia l'ultima riga
                    If i <> gs_numris - 1 Then
                        rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i) - gs_risz(i + 1)) * scalaconv)
                    Else
                        rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, gs_pascal * scalaconv)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, textbrush, rectf, formato)
                    g.DrawLine(matita, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
                Next i
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                ' solo quote 0.3 0.4 0.5
                For i = 0 To gs_numris - 1
                    ' Every fourth row is labelled, with the same box heights as the matching
                    ' branch in DisegnaDpDr.
                    If i Mod 4 = 0 Then
                        If i = 0 Then
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i) - gs_risz(Math.Min(i + 4, gs_numris - 1))) * scalaconv)
                        ElseIf i <> gs_numris - 1 Then
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * scalaconv)
                        Else
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, gs_pascal * scalaconv)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, textbrush, rectf, formato)
                        g.DrawLine(matita, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
                    End If
                Next i
            ElseIf gs_pascal = 0.1 Then
                ' solo quote 0.5 1 1.5
                For i = 0 To gs_numris - 1
                    ' Every fifth row is labelled. The first box is limited by Math.Min, and a
                    ' step below 0.1 matches no branch.
                    If i Mod 5 = 0 Then
                        If i = 0 Then
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i) - gs_risz(Math.Min(i + 5, gs_numris - 1))) * scalaconv)
                        ElseIf i <> gs_numris - 1 Then
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * scalaconv)
                        Else
                            rectf = New RectangleF(quote.Left, quote.Top + (gs_risz(0) - gs_risz(i)) * scalaconv, quote.Width, gs_pascal * scalaconv)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, textbrush, rectf, formato)
                        g.DrawLine(matita, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
                    End If
                Next i
            End If
        End If
        f.Dispose()


        ' bordi default per grafici
        matitagriglia = New Pen(Color.Black, 2.0F)
        ' Unlike the multi-method sheet, the result strip drawn next is always plotted from
        ' gs_risdp_dr, with no availability or sand check.
        g.DrawRectangle(matitagriglia, quote)

        ' disegno grafico resistenza 
        DisegnaGrafico(gs_risdp_dr, qrisuno_sigma, g, Color.FromArgb(255, 0, 168, 168))
        g.DrawRectangle(matitagriglia, qrisuno_sigma)


        textbrush.Dispose()
        matita.Dispose()
        matitagriglia.Dispose()
        formato.Dispose()

    End Sub

End Module

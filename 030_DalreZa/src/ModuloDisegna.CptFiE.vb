' Draws two CPT result sheets, one for friction angle and one for elastic modulus, into a
' caller-supplied rectangle, and can also save either sheet as a JPEG. Each Disegna routine lays
' out a gradient title band, a header row and a depth column, then fills one data column per
' correlation method plus an average column, handing the actual curves to the DisegnaGrafico*
' helpers. All data comes from module-level state (gs_numris, gs_risz, gs_pascal, gs_pundov and
' the per-method flags and result arrays), which must be filled before drawing. When gs_numris is
' zero or less, a "Calcoli non eseguiti" box replaces the table. The Salva routines only wrap the
' Disegna routines around an off-screen white bitmap.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Module ModuloDisegna
    Public Sub DisegnaCptFi(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim bg As Brush
        ' The dark blue brush and thin pen live for the whole routine and are disposed on both
        ' exit paths, the early return and the normal end.
        Dim bb As Brush = New SolidBrush(Color.DarkBlue)
        Dim font As Font
        Dim i As Integer
        Dim pen As Pen
        ' The thin pen draws the row separators under the depth labels; the 2-pixel black pen
        ' draws the cell borders.
        Dim p As Pen = New Pen(Color.DarkBlue)
        Dim rf2 As RectangleF
        ' The layout keeps a 10-pixel margin. The title band is a tenth of the height and the
        ' header row a twelfth. The depth column is a tenth of the band width, and eight method
        ' columns share the rest. The "/" operator divides in floating point and the result is
        ' rounded to an Integer. For an 800x600 area, rcbase is (10,10,780,60), rcy is 78 wide and
        ' 50 high at Y=80, and each method column is 87.75, rounded to 88.
        Dim rcbase As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 10)
        Dim rcy As New Rectangle(rcbase.X, rcbase.Bottom + 10, rcbase.Width / 10, rf.Height / 12)
        Dim rcd01y As New Rectangle(rcy.Right, rcy.Top, (rcbase.Width - rcy.Width) / 8, rcy.Height)
        Dim rcd02y As New Rectangle(rcd01y.Right, rcy.Top, (rcbase.Width - rcy.Width) / 8, rcy.Height)
        Dim rcd03y As New Rectangle(rcd02y.Right, rcy.Top, (rcbase.Width - rcy.Width) / 8, rcy.Height)
        Dim rcd04y As New Rectangle(rcd03y.Right, rcy.Top, (rcbase.Width - rcy.Width) / 8, rcy.Height)
        Dim rcd05y As New Rectangle(rcd04y.Right, rcy.Top, (rcbase.Width - rcy.Width) / 8, rcy.Height)
        Dim rcd06y As New Rectangle(rcd05y.Right, rcy.Top, (rcbase.Width - rcy.Width) / 8, rcy.Height)
        Dim rcd07y As New Rectangle(rcd06y.Right, rcy.Top, (rcbase.Width - rcy.Width) / 8, rcy.Height)
        ' The last column takes whatever width remains so the row ends exactly at rcbase.Right.
        ' With the 800x600 example, seven 88-pixel columns end at 704, so "Media" gets 790 - 704 =
        ' 86 pixels.
        Dim rcd08y As New Rectangle(rcd07y.Right, rcy.Top, (rcbase.Right - rcd07y.Right), rcy.Height)
        ' Every data column starts under its header cell and runs down to 10 pixels above the
        ' bottom of rf, so all columns share one vertical scale with rcqY.
        Dim rcqY As New Rectangle(rcy.X, rcy.Bottom, rcy.Width, rf.Bottom - 10 - rcy.Bottom)
        Dim rcd01Dati As New Rectangle(rcd01y.X, rcd01y.Bottom, rcd01y.Width, rf.Bottom - 10 - rcd01y.Bottom)
        Dim rcd02Dati As New Rectangle(rcd02y.X, rcd02y.Bottom, rcd02y.Width, rf.Bottom - 10 - rcd02y.Bottom)
        Dim rcd03Dati As New Rectangle(rcd03y.X, rcd03y.Bottom, rcd03y.Width, rf.Bottom - 10 - rcd03y.Bottom)
        Dim rcd04Dati As New Rectangle(rcd04y.X, rcd04y.Bottom, rcd04y.Width, rf.Bottom - 10 - rcd04y.Bottom)
        Dim rcd05Dati As New Rectangle(rcd05y.X, rcd05y.Bottom, rcd05y.Width, rf.Bottom - 10 - rcd05y.Bottom)
        Dim rcd06Dati As New Rectangle(rcd06y.X, rcd06y.Bottom, rcd06y.Width, rf.Bottom - 10 - rcd06y.Bottom)
        Dim rcd07Dati As New Rectangle(rcd07y.X, rcd07y.Bottom, rcd07y.Width, rf.Bottom - 10 - rcd07y.Bottom)
        Dim rcd08Dati As New Rectangle(rcd08y.X, rcd08y.Bottom, rcd08y.Width, rf.Bottom - 10 - rcd08y.Bottom)
        Dim dA As Single
        ' LineLimit lays out only whole lines, so a label too tall for its cell loses lines
        ' instead of being clipped halfway.
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        pen = New Pen(Color.Black, 2)
        bg = New LinearGradientBrush(rcbase, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(bg, rcbase)
        bg.Dispose()
        ' The title font is sized in pixels from the band height, so the text scales with the
        ' output size; a 60-pixel band gives a font of about 13.3 pixels.
        font = New Font("Times new roman", rcbase.Height / 4.5, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rf2 = New RectangleF(rcbase.X, rcbase.Y, rcbase.Width, rcbase.Height)
        g.DrawString("Risultati Angolo di Attrito per la prova C.P.T. " & "[gradi]", font, bb, rf2, sf)
        font.Dispose()
        g.DrawRectangle(pen, rcbase)
        ' This smaller font is used for the demo notice, the header cells and the "Calcoli non
        ' eseguiti" message.
        font = New Font("Times new roman", rcy.Height / 5.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pen.Dispose()
        pen = New Pen(Color.Black, 2)
        ' gestione scritta demo
        If g_dp.DemoAttiva Then
            ' rf2 still holds the title rectangle here, so with Far line alignment the demo notice
            ' sits along the bottom edge of the title band, under the centred title.
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rf2, sf)
        End If
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rf2 = New RectangleF(rcy.X, rcy.Y, rcy.Width, rcy.Height)
        g.DrawString("Quote", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcy)

        rf2 = New RectangleF(rcd01y.X, rcd01y.Y, rcd01y.Width, rcd01y.Height)
        g.DrawString("Schmertmann", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd01y)

        rf2 = New RectangleF(rcd02y.X, rcd02y.Y, rcd02y.Width, rcd02y.Height)
        g.DrawString("Kleven", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd02y)

        rf2 = New RectangleF(rcd03y.X, rcd03y.Y, rcd03y.Width, rcd03y.Height)
        g.DrawString("Robertson & Campanella", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd03y)

        rf2 = New RectangleF(rcd04y.X, rcd04y.Y, rcd04y.Width, rcd04y.Height)
        g.DrawString("Durgunouglu & Mitchell", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd04y)

        rf2 = New RectangleF(rcd05y.X, rcd05y.Y, rcd05y.Width, rcd05y.Height)
        g.DrawString("Caquot", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd05y)

        rf2 = New RectangleF(rcd06y.X, rcd06y.Y, rcd06y.Width, rcd06y.Height)
        g.DrawString("Koppejan", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd06y)

        rf2 = New RectangleF(rcd07y.X, rcd07y.Y, rcd07y.Width, rcd07y.Height)
        g.DrawString("De Beer", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd07y)

        rf2 = New RectangleF(rcd08y.X, rcd08y.Y, rcd08y.Width, rcd08y.Height)
        g.DrawString("Media", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd08y)

        ' With no results, a red message box 200 pixels high is drawn under the header row.
        ' Everything created so far is disposed here, because the routine returns before reaching
        ' the common cleanup at the end.
        If gs_numris <= 0 Then
            rf2 = New RectangleF(rcy.X, rcy.Bottom, rcbase.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rf2, sf)
            g.DrawRectangle(pen, Rectangle.Round(rf2))
            font.Dispose()
            pen.Dispose()
            bb.Dispose()
            p.Dispose()
            sf.Dispose()
            Exit Sub
        End If
        font.Dispose()
        pen.Dispose()
        ' dA is pixels per unit of depth. gs_risz must decrease with the index, because each row's
        ' top is offset by gs_risz(0) - gs_risz(i). One extra gs_pascal is added to the span so
        ' the last row has its own slot. For example, with values from 0 down to -10, gs_pascal
        ' 0.2 and a 400-pixel column, the span is 10.2 and dA is about 39.2.
        dA = rcqY.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
        ' The label font is a fixed 15 pixels whatever the output size, which is why labels are
        ' thinned when rows are close together.
        font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        ' Near alignment puts each label at the top of its slot, level with the depth it shows.
        sf.LineAlignment = StringAlignment.Near
        ' With TipoOrizz.cpass every row is labelled. With gs_pundov = 1 the labelling density
        ' depends on gs_pascal. For any other gs_pundov value, or gs_pascal below 0.1 in the
        ' second case, no depth labels are drawn, but the column border is still drawn later.
        If gs_pundov = TipoOrizz.cpass Then
            For i = 0 To gs_numris - 1
                If i <> gs_numris - 1 Then
                    ' Each slot is as tall as the gap to the next depth, and the separator drawn
                    ' at its bottom lands on the next row's top. The last row has no next depth,
                    ' so it uses one gs_pascal step.
                    rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                         rcqY.Width, (gs_risz(i) - gs_risz(i + 1)) * dA)
                Else
                    rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                         rcqY.Width, gs_pascal * dA)
                End If
                ' N2 formats with two decimals and the current culture's separators.
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bb, rf2, sf)
                g.DrawLine(p, rf2.Left, rf2.Bottom, rf2.Right, rf2.Bottom)
            Next i
        ElseIf gs_pundov = 1 Then
            ' Steps above 0.5 are coarse enough to label every row, as in the cpass case.
            If gs_pascal > 0.5 Then
                For i = 0 To gs_numris - 1
                    If i <> gs_numris - 1 Then
                        rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                             rcqY.Width, (gs_risz(i) - gs_risz(i + 1)) * dA)
                    Else
                        rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                             rcqY.Width, gs_pascal * dA)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bb, rf2, sf)
                    g.DrawLine(p, rf2.Left, rf2.Bottom, rf2.Right, rf2.Bottom)
                Next i
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                ' ogni 4 giri
                For i = 0 To gs_numris - 1
                    ' Only rows 0, 4, 8 and so on get a label and a separator line, so each label
                    ' covers four rows.
                    If (i Mod 4) = 0 Then
                        If i = 0 Then
                            ' The first label spans rows 0 to 4, or the whole column when there
                            ' are fewer than five rows.
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, If(gs_numris > 4, (gs_risz(i) - gs_risz(i + 4)) * dA, rcqY.Height))
                        ElseIf i <> gs_numris - 1 Then
                            ' Index i+1 is valid because i is not the last row, and i-3 is at
                            ' least 1 because i is at least 4 here. With uniform spacing,
                            ' gs_risz(i-3) - gs_risz(i+1) equals four steps. For a step of 0.2
                            ' that is 0.8 * dA, the same height as the span from row i to row i+4.
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * dA)
                        Else
                            ' Reached only when the last row index is a multiple of four; its slot
                            ' is one step tall, like the last row in the other branches.
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, gs_pascal * dA)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bb, rf2, sf)
                        g.DrawLine(p, rf2.Left, rf2.Bottom, rf2.Right, rf2.Bottom)
                    End If
                Next i
            ElseIf gs_pascal = 0.1 Then
                ' ogni 5 giri
                For i = 0 To gs_numris - 1
                    ' Used only when gs_pascal equals exactly 0.1; every fifth row (0, 5, 10 and
                    ' so on) gets a label.
                    If (i Mod 5) = 0 Then
                        If i = 0 Then
                            ' The first label spans rows 0 to 5, or the whole column when there
                            ' are fewer than six rows.
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, If(gs_numris > 5, (gs_risz(i) - gs_risz(i + 5)) * dA, rcqY.Height))
                        ElseIf i <> gs_numris - 1 Then
                            ' i-4 is at least 1 because i is at least 5. With uniform spacing the
                            ' height is five steps: 0.5 * dA for a 0.1 step.
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * dA)
                        Else
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, gs_pascal * dA)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bb, rf2, sf)
                        g.DrawLine(p, rf2.Left, rf2.Bottom, rf2.Right, rf2.Bottom)
                    End If
                Next i
            End If
        End If

        ' The 2-pixel pen was disposed before the labels were drawn, so it is created again for
        ' the column borders.
        font.Dispose()
        pen = New Pen(Color.Black, 2)
        g.DrawRectangle(pen, rcqY)
        ' Each method column follows the same pattern: if the method's flag is set, its result
        ' array is plotted in its own colour; otherwise a placeholder is drawn. The border is
        ' drawn after the content so it stays on top of the plot.
        If gs_cpt_fi_schmert Then
            DisegnaGrafico(gs_riscpt_fi_schmert, rcd01Dati, g, Color.FromArgb(255, 0, 0, 255))
        Else
            DisegnaGraficoNonDisponibile(rcd01Dati, g)
        End If
        g.DrawRectangle(pen, rcd01Dati)
        If gs_cpt_fi_kleven Then
            DisegnaGrafico(gs_riscpt_fi_kleven, rcd02Dati, g, Color.FromArgb(255, 97, 28, 255))
        Else
            DisegnaGraficoNonDisponibile(rcd02Dati, g)
        End If
        g.DrawRectangle(pen, rcd02Dati)
        ' Robertson & Campanella checks two more flags in turn. If gs_cpt_firobcam_sisab is false,
        ' the NoSabbia placeholder is drawn. If it is true but gs_cpt_firobcam_sigra is false, the
        ' NoGrafico placeholder is drawn.
        If gs_cpt_fi_robcam Then
            If gs_cpt_firobcam_sisab Then
                If gs_cpt_firobcam_sigra Then
                    DisegnaGrafico(gs_riscpt_fi_robcam, rcd03Dati, g, Color.FromArgb(255, 148, 21, 232))
                Else
                    DisegnaGraficoNoGrafico(rcd03Dati, g)
                End If
            Else
                DisegnaGraficoNoSabbia(rcd03Dati, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rcd03Dati, g)
        End If
        g.DrawRectangle(pen, rcd03Dati)
        ' Durgunouglu & Mitchell, Caquot, Koppejan and De Beer each check a second _sisab flag and
        ' fall back to the NoSabbia placeholder when it is false.
        If gs_cpt_fi_durmit Then
            If gs_cpt_fidurmit_sisab Then
                DisegnaGrafico(gs_riscpt_fi_durmit, rcd04Dati, g, Color.FromArgb(255, 190, 53, 236))
            Else
                DisegnaGraficoNoSabbia(rcd04Dati, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rcd04Dati, g)
        End If
        g.DrawRectangle(pen, rcd04Dati)
        If gs_cpt_fi_caquot Then
            If gs_cpt_ficaquot_sisab Then
                DisegnaGrafico(gs_riscpt_fi_caquot, rcd05Dati, g, Color.FromArgb(255, 240, 21, 240))
            Else
                DisegnaGraficoNoSabbia(rcd05Dati, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rcd05Dati, g)
        End If
        g.DrawRectangle(pen, rcd05Dati)
        If gs_cpt_fi_koppej Then
            If gs_cpt_fikoppej_sisab Then
                DisegnaGrafico(gs_riscpt_fi_koppej, rcd06Dati, g, Color.FromArgb(255, 252, 133, 231))
            Else
                DisegnaGraficoNoSabbia(rcd06Dati, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rcd06Dati, g)
        End If
        g.DrawRectangle(pen, rcd06Dati)
        If gs_cpt_fi_debeer Then
            If gs_cpt_fidebeer_sisab Then
                DisegnaGrafico(gs_riscpt_fi_debeer, rcd07Dati, g, Color.FromArgb(255, 255, 192, 203))
            Else
                DisegnaGraficoNoSabbia(rcd07Dati, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rcd07Dati, g)
        End If
        g.DrawRectangle(pen, rcd07Dati)

        ' The average column is plotted when at least one method flag is set. Only the main flags
        ' are tested, not the _sisab or _sigra ones, so the average is plotted even if every
        ' enabled method showed a placeholder.
        If Not gs_cpt_fi_schmert And Not gs_cpt_fi_kleven And Not gs_cpt_fi_robcam _
            And Not gs_cpt_fi_durmit And Not gs_cpt_fi_caquot And Not gs_cpt_fi_koppej _
            And Not gs_cpt_fi_debeer Then
            DisegnaGraficoNonDisponibile(rcd08Dati, g)
        Else
            DisegnaGrafico(gs_riscpt_fi_medio, rcd08Dati, g, Color.FromArgb(255, 255, 0, 0))
        End If
        g.DrawRectangle(pen, rcd08Dati)

        ' Normal-path cleanup, matching the disposals on the early return above.
        bb.Dispose()
        p.Dispose()
        pen.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Renders the friction-angle sheet onto a new lar x alt bitmap cleared to white, using the
    ''' whole bitmap as the drawing area, and saves it as a JPEG to nf. The Finally block disposes
    ''' the Graphics and the bitmap even if drawing or saving throws.
    ''' </summary>
    Public Sub SalvaDisegnoCptFi(ByVal nf As String, ByVal lar As Integer, _
                                 ByVal alt As Integer)
        Dim bmpx As New Bitmap(lar, alt)
        Dim g As Graphics = Graphics.FromImage(bmpx)
        Dim r As Rectangle
        Try
            g.Clear(Color.White)
            r = New Rectangle(0, 0, bmpx.Width, bmpx.Height)
            DisegnaCptFi(g, r)
            bmpx.Save(nf, ImageFormat.Jpeg)
        Finally
            g.Dispose()
            bmpx.Dispose()
        End Try
    End Sub


    ' modulo elastico
    Public Sub DisegnaCptE(ByVal g As Graphics, ByVal rf As Rectangle)
        ' Same resources and lifetimes as in DisegnaCptFi: the brush and thin pen are disposed on
        ' both exit paths.
        Dim bg As Brush
        Dim bb As Brush = New SolidBrush(Color.DarkBlue)
        Dim font As Font
        Dim i As Integer
        Dim pen As Pen
        Dim p As Pen = New Pen(Color.DarkBlue)
        Dim rf2 As RectangleF
        ' This layout uses integer division "\", which truncates. The depth column is a seventh of
        ' the band width and five method columns share the rest. For an 800x600 area, rcbase is
        ' (10,10,780,60), rcy is 111 wide and 50 high, and each method column is (780 - 111) \ 5 =
        ' 133.
        Dim rcbase As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height \ 10)
        Dim rcy As New Rectangle(rcbase.X, rcbase.Bottom + 10, rcbase.Width \ 7, rf.Height \ 12)
        Dim rcd01y As New Rectangle(rcy.Right, rcy.Top, (rcbase.Width - rcy.Width) \ 5, rcy.Height)
        Dim rcd02y As New Rectangle(rcd01y.Right, rcy.Top, (rcbase.Width - rcy.Width) \ 5, rcy.Height)
        Dim rcd03y As New Rectangle(rcd02y.Right, rcy.Top, (rcbase.Width - rcy.Width) \ 5, rcy.Height)
        Dim rcd04y As New Rectangle(rcd03y.Right, rcy.Top, (rcbase.Width - rcy.Width) \ 5, rcy.Height)
        ' The "Media" column takes the remainder so the row ends at rcbase.Right. In the 800x600
        ' example, four 133-pixel columns end at 653, so the last column is 790 - 653 = 137 wide.
        Dim rcd05y As New Rectangle(rcd04y.Right, rcy.Top, (rcbase.Right - rcd04y.Right), rcy.Height)
        Dim rcqY As New Rectangle(rcy.X, rcy.Bottom, rcy.Width, rf.Bottom - 10 - rcy.Bottom)
        Dim rcd01Dati As New Rectangle(rcd01y.X, rcd01y.Bottom, rcd01y.Width, rf.Bottom - 10 - rcd01y.Bottom)
        Dim rcd02Dati As New Rectangle(rcd02y.X, rcd02y.Bottom, rcd02y.Width, rf.Bottom - 10 - rcd02y.Bottom)
        Dim rcd03Dati As New Rectangle(rcd03y.X, rcd03y.Bottom, rcd03y.Width, rf.Bottom - 10 - rcd03y.Bottom)
        Dim rcd04Dati As New Rectangle(rcd04y.X, rcd04y.Bottom, rcd04y.Width, rf.Bottom - 10 - rcd04y.Bottom)
        Dim rcd05Dati As New Rectangle(rcd05y.X, rcd05y.Bottom, rcd05y.Width, rf.Bottom - 10 - rcd05y.Bottom)
        Dim dA As Single
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        pen = New Pen(Color.Black, 2)
        bg = New LinearGradientBrush(rcbase, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(bg, rcbase)
        bg.Dispose()
        ' The title text ends with the contents of umis_tens_scritta, so the heading changes with
        ' that module-level string.
        font = New Font("Times new roman", rcbase.Height / 4.5F, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rf2 = New RectangleF(rcbase.X, rcbase.Y, rcbase.Width, rcbase.Height)
        g.DrawString("Risultati Modulo Elastico per la prova C.P.T. " & umis_tens_scritta, font, bb, rf2, sf)
        font.Dispose()
        g.DrawRectangle(pen, rcbase)
        ' rcy.Height \ 5 is an integer, so this font size is a whole number of pixels: a 50-pixel
        ' header gives 10.
        font = New Font("Times new roman", rcy.Height \ 5, FontStyle.Regular, GraphicsUnit.Pixel)
        pen.Dispose()
        pen = New Pen(Color.Black, 2)
        ' gestione scritta demo
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rf2, sf)
        End If
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rf2 = New RectangleF(rcy.X, rcy.Y, rcy.Width, rcy.Height)
        g.DrawString("Quote", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcy)

        rf2 = New RectangleF(rcd01y.X, rcd01y.Y, rcd01y.Width, rcd01y.Height)
        g.DrawString("Schmertmann", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd01y)

        rf2 = New RectangleF(rcd02y.X, rcd02y.Y, rcd02y.Width, rcd02y.Height)
        g.DrawString("Jamiolkowski", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd02y)

        rf2 = New RectangleF(rcd03y.X, rcd03y.Y, rcd03y.Width, rcd03y.Height)
        g.DrawString("De Beer", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd03y)

        rf2 = New RectangleF(rcd04y.X, rcd04y.Y, rcd04y.Width, rcd04y.Height)
        g.DrawString("Bowles", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd04y)

        rf2 = New RectangleF(rcd05y.X, rcd05y.Y, rcd05y.Width, rcd05y.Height)
        g.DrawString("Media", font, bb, rf2, sf)
        g.DrawRectangle(pen, rcd05y)

        ' With no results, the routine draws the red message, disposes everything created so far
        ' and returns before any depth or data drawing.
        If gs_numris <= 0 Then
            rf2 = New RectangleF(rcy.X, rcy.Bottom, rcbase.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rf2, sf)
            g.DrawRectangle(pen, Rectangle.Round(rf2))
            font.Dispose()
            pen.Dispose()
            bb.Dispose()
            p.Dispose()
            sf.Dispose()
            Exit Sub
        End If
        font.Dispose()
        pen.Dispose()
        ' Same vertical scale as in DisegnaCptFi: depths must decrease with the index, and one
        ' extra gs_pascal step gives the last row its slot.
        dA = rcqY.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
        font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        ' The labelling rules match DisegnaCptFi: every row for cpass or for steps above 0.5,
        ' every fourth row for steps above 0.1 up to 0.5, and every fifth row when the step is
        ' exactly 0.1.
        If gs_pundov = TipoOrizz.cpass Then
            For i = 0 To gs_numris - 1
                If i <> gs_numris - 1 Then
                    rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                         rcqY.Width, (gs_risz(i) - gs_risz(i + 1)) * dA)
                Else
                    rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                         rcqY.Width, gs_pascal * dA)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bb, rf2, sf)
                g.DrawLine(p, rf2.Left, rf2.Bottom, rf2.Right, rf2.Bottom)
            Next i
        ElseIf gs_pundov = 1 Then
            If gs_pascal > 0.5 Then
                For i = 0 To gs_numris - 1
                    If i <> gs_numris - 1 Then
                        rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                             rcqY.Width, (gs_risz(i) - gs_risz(i + 1)) * dA)
                    Else
                        rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                             rcqY.Width, gs_pascal * dA)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bb, rf2, sf)
                    g.DrawLine(p, rf2.Left, rf2.Bottom, rf2.Right, rf2.Bottom)
                Next i
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                ' ogni 4 giri
                For i = 0 To gs_numris - 1
                    ' For i of 4 or more the slot height, gs_risz(i-3) - gs_risz(i+1), covers four
                    ' uniform steps. The first label covers the whole column when there are four
                    ' rows or fewer.
                    If (i Mod 4) = 0 Then
                        If i = 0 Then
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, If(gs_numris > 4, (gs_risz(i) - gs_risz(i + 4)) * dA, rcqY.Height))
                        ElseIf i <> gs_numris - 1 Then
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * dA)
                        Else
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, gs_pascal * dA)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bb, rf2, sf)
                        g.DrawLine(p, rf2.Left, rf2.Bottom, rf2.Right, rf2.Bottom)
                    End If
                Next i
            ElseIf gs_pascal = 0.1 Then
                ' ogni 5 giri
                For i = 0 To gs_numris - 1
                    ' For i of 5 or more the slot height, gs_risz(i-4) - gs_risz(i+1), covers five
                    ' uniform steps. The first label covers the whole column when there are five
                    ' rows or fewer.
                    If (i Mod 5) = 0 Then
                        If i = 0 Then
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, If(gs_numris > 5, (gs_risz(i) - gs_risz(i + 5)) * dA, rcqY.Height))
                        ElseIf i <> gs_numris - 1 Then
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * dA)
                        Else
                            rf2 = New RectangleF(rcqY.Left, rcqY.Top + (gs_risz(0) - gs_risz(i)) * dA, _
                                                 rcqY.Width, gs_pascal * dA)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bb, rf2, sf)
                        g.DrawLine(p, rf2.Left, rf2.Bottom, rf2.Right, rf2.Bottom)
                    End If
                Next i
            End If
        End If

        ' The 2-pixel pen was disposed earlier and is created again for the data column borders.
        font.Dispose()
        pen = New Pen(Color.Black, 2)
        g.DrawRectangle(pen, rcqY)
        ' Modulus columns use the Double variants of the plotting helpers. Jamiolkowski and Bowles
        ' draw a band from separate minimum and maximum arrays, each with its own colour.
        If gs_cpt_E_schmert Then
            DisegnaGraficoDouble(gs_riscpt_E_schmert, rcd01Dati, g, Color.FromArgb(255, 148, 21, 232))
        Else
            DisegnaGraficoNonDisponibile(rcd01Dati, g)
        End If
        g.DrawRectangle(pen, rcd01Dati)
        If gs_cpt_E_jamiol Then
            If gs_cpt_Ejamiol_sisab Then
                DisegnaGraficoMinMaxDouble(gs_riscpt_Emin_jamiol, gs_riscpt_Emax_jamiol, _
                                           rcd02Dati, g, Color.FromArgb(255, 252, 133, 231), _
                                           Color.FromArgb(255, 240, 21, 240))
            Else
                DisegnaGraficoNoSabbia(rcd02Dati, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rcd02Dati, g)
        End If
        g.DrawRectangle(pen, rcd02Dati)
        If gs_cpt_E_debeer Then
            If gs_cpt_Edebeer_sisab Then
                DisegnaGraficoDouble(gs_riscpt_E_debeer, rcd03Dati, g, Color.FromArgb(255, 255, 130, 32))
            Else
                DisegnaGraficoNoSabbia(rcd03Dati, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rcd03Dati, g)
        End If
        g.DrawRectangle(pen, rcd03Dati)
        ' If the Bowles method is enabled but gs_cpt_Ebowles_sisab is false, this column shows the
        ' NoLitologia placeholder rather than the NoSabbia one used by the other columns.
        If gs_cpt_E_bowles Then
            If gs_cpt_Ebowles_sisab Then
                DisegnaGraficoMinMaxDouble(gs_riscpt_Emin_bowles, gs_riscpt_Emax_bowles, _
                                           rcd04Dati, g, Color.FromArgb(255, 255, 225, 30), _
                                           Color.FromArgb(255, 255, 187, 32))
            Else
                DisegnaGraficoNoLitologia(rcd04Dati, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rcd04Dati, g)
        End If
        g.DrawRectangle(pen, rcd04Dati)
        ' Only Schmertmann, Jamiolkowski and De Beer are tested here. With Bowles as the only
        ' enabled method, the average column shows the not-available placeholder.
        If Not gs_cpt_E_schmert And Not gs_cpt_E_jamiol And Not gs_cpt_E_debeer Then
            DisegnaGraficoNonDisponibile(rcd05Dati, g)
        Else
            DisegnaGraficoDouble(gs_riscpt_E_medio, rcd05Dati, g, Color.Yellow)
        End If
        g.DrawRectangle(pen, rcd05Dati)

        bb.Dispose()
        p.Dispose()
        pen.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Renders the elastic-modulus sheet onto a new white lar x alt bitmap and writes it as a JPEG
    ''' to nf. Cleanup runs in Finally, so the Graphics and bitmap are released even when drawing or
    ''' saving fails.
    ''' </summary>
    Public Sub SalvaDisegnoCptE(ByVal nf As String, ByVal lar As Integer, _
                                 ByVal alt As Integer)
        Dim bmpx As New Bitmap(lar, alt)
        Dim g As Graphics = Graphics.FromImage(bmpx)
        Dim r As Rectangle
        Try
            g.Clear(Color.White)
            r = New Rectangle(0, 0, bmpx.Width, bmpx.Height)
            DisegnaCptE(g, r)
            bmpx.Save(nf, ImageFormat.Jpeg)
        Finally
            g.Dispose()
            bmpx.Dispose()
        End Try
    End Sub

End Module

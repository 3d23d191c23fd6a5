' Renders the elastic-modulus results sheet for an S.P.T. or D.P. test onto a Graphics surface, or
' saves it as a JPEG. DisegnaSptE lays out everything from the target rectangle rf: a title band,
' a header row of ten cells (depth, eight methods, average) and a body column under each header
' cell. It reads module-level state: gs_numris and gs_risz for the depth rows, gs_pascal for the
' row step, and a flag plus result array per method. Each method body column is handed to a
' DisegnaGrafico helper. SalvaDisegnoSptE creates a bitmap, fills it white, calls DisegnaSptE over
' the whole bitmap and writes the file.
Imports IS_MideVanBase.Stringhe

Partial Public Module ModuloDisegna

    ''' <summary>
    ''' Draws in a fixed order: title, header cells, then either a "not computed" box and early
    ''' exit, or the depth column followed by the nine result columns. brBlu, pnLinea and strF live
    ''' for the whole call and are disposed on both exit paths.
    ''' </summary>
    Public Sub DisegnaSptE(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim ff As Font
        Dim pn As Pen, br As Brush
        Dim brBlu As Brush = New SolidBrush(Color.DarkBlue)
        Dim pnLinea As Pen = New Pen(Color.DarkBlue)
        Dim strF As StringFormat, fnt3 As RectangleF
        Dim rett As Rectangle, rettPn As Rectangle

        Dim Rect, RectSt, RectBB, RectJ, RectT, RectS, RectD, RectS_M As Rectangle
        Dim RectW As Rectangle, RectS_M1 As Rectangle
        Dim RectSt_M As Rectangle, RectBB_M As Rectangle, RectJ_M As Rectangle
        Dim RectT_M As Rectangle, RectD_M As Rectangle, RectSM_M As Rectangle
        Dim RectS_M2 As Rectangle, RectW_M As Rectangle, RectMedia_M As Rectangle
        ' Layout example for rf = (0,0,1100,1200): Rect becomes (10,10,1080,120), a 10-pixel
        ' margin with one tenth of the height for the title. The "/" divisions yield Double
        ' values, which are rounded to Integer when passed to the Rectangle constructor.
        Rect = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 10)
        ' Continuing the example, the depth header sits 10 pixels below the title at Y = 140, with
        ' width 1080/11 = 98.18, rounded to 98, and height 1200/12 = 100.
        rett = New Rectangle(Rect.X, Rect.Bottom + 10, Rect.Width / 11, rf.Height / 12)
        ' Each of the eight method columns gets (1080 - 98) / 9 = 109.1, rounded to 109 pixels.
        ' Each one starts at the Right of the previous, so they form a contiguous row.
        RectSt = New Rectangle(rett.Right, rett.Top, (Rect.Width - rett.Width) / 9, rett.Height)
        RectBB = New Rectangle(RectSt.Right, rett.Top, (Rect.Width - rett.Width) / 9, rett.Height)
        RectJ = New Rectangle(RectBB.Right, rett.Top, (Rect.Width - rett.Width) / 9, rett.Height)
        RectT = New Rectangle(RectJ.Right, rett.Top, (Rect.Width - rett.Width) / 9, rett.Height)
        RectS = New Rectangle(RectT.Right, rett.Top, (Rect.Width - rett.Width) / 9, rett.Height)
        RectD = New Rectangle(RectS.Right, rett.Top, (Rect.Width - rett.Width) / 9, rett.Height)
        RectS_M = New Rectangle(RectD.Right, rett.Top, (Rect.Width - rett.Width) / 9, rett.Height)
        RectW = New Rectangle(RectS_M.Right, rett.Top, (Rect.Width - rett.Width) / 9, rett.Height)
        ' The average column takes whatever is left up to Rect.Right, so rounding never leaves a
        ' gap. In the example, RectW.Right = 10 + 98 + 8*109 = 980, so this column is 1090 - 980 =
        ' 110 wide.
        RectS_M1 = New Rectangle(RectW.Right, rett.Top, Rect.Right - RectW.Right, rett.Height)

        ' Each body rectangle hangs under its header and stretches to 10 pixels above rf.Bottom.
        ' In the example that is Y = 240 with height 950.
        rettPn = New Rectangle(rett.X, rett.Bottom, rett.Width, rf.Bottom - 10 - rett.Bottom)
        RectSt_M = New Rectangle(RectSt.X, RectSt.Bottom, RectSt.Width, rf.Bottom - 10 - RectSt.Bottom)
        RectBB_M = New Rectangle(RectBB.X, RectBB.Bottom, RectBB.Width, rf.Bottom - 10 - RectBB.Bottom)
        RectJ_M = New Rectangle(RectJ.X, RectJ.Bottom, RectJ.Width, rf.Bottom - 10 - RectJ.Bottom)
        RectT_M = New Rectangle(RectT.X, RectT.Bottom, RectT.Width, rf.Bottom - 10 - RectT.Bottom)
        RectS_M2 = New Rectangle(RectS.X, RectS.Bottom, RectS.Width, rf.Bottom - 10 - RectS.Bottom)
        RectD_M = New Rectangle(RectD.X, RectD.Bottom, RectD.Width, rf.Bottom - 10 - RectD.Bottom)
        RectSM_M = New Rectangle(RectS_M.X, RectS_M.Bottom, RectS_M.Width, rf.Bottom - 10 - RectS_M.Bottom)
        RectW_M = New Rectangle(RectW.X, RectW.Bottom, RectW.Width, rf.Bottom - 10 - RectW.Bottom)
        RectMedia_M = New Rectangle(RectS_M1.X, RectS_M1.Bottom, RectS_M1.Width, rf.Bottom - 10 - RectS_M1.Bottom)


        ' LineLimit shows only lines that fit completely, so long method names wrap inside their
        ' narrow header cells and any line that would be clipped is dropped.
        strF = New StringFormat(StringFormatFlags.LineLimit)
        pn = New Pen(Color.Black, 2)
        ' The gradient brush is sized to Rect itself, so the colour sweep spans exactly the title
        ' band. It is disposed as soon as the fill is done.
        br = New Drawing2D.LinearGradientBrush(Rect, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, Rect)
        br.Dispose()

        ' Title text height scales with the band: one quarter of Rect.Height in pixels, 30 px in
        ' the example.
        ff = New Font("Times new roman", Rect.Height / 4, FontStyle.Regular, GraphicsUnit.Pixel)
        strF.Alignment = StringAlignment.Center : strF.LineAlignment = StringAlignment.Center
        fnt3 = New RectangleF(Rect.X, Rect.Y, Rect.Width, Rect.Height)

        ' Only the spt and dp test types get a title text; for any other gs_punpro value the band
        ' stays empty apart from its gradient and border.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Modulo Elastico per la prova S.P.T. " & (umis_tens_scritta), ff, brBlu, fnt3, strF)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Modulo Elastico per la prova D.P. " & (umis_tens_scritta), ff, brBlu, fnt3, strF)
        End If
        ff.Dispose()
        g.DrawRectangle(pn, Rect)
        ' Header cells use a font one sixth of their height, so it shrinks and grows with rf.
        ff = New Font("Times new roman", rett.Height / 6, FontStyle.Regular, GraphicsUnit.Pixel)
        pn.Dispose()
        ' A fresh pen replaces the disposed one because the header borders below still need a
        ' 2-pixel black outline.
        pn = New Pen(Color.Black, 2)

        ' The demo notice reuses the title rectangle still held in fnt3 but aligns it Far, so it
        ' sits along the bottom edge of the title band.
        If g_dp.DemoAttiva = True Then
            strF.Alignment = StringAlignment.Center : strF.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", ff, Brushes.Red, fnt3, strF)
        End If

        'caselle indicanti i nomi dei risultati ottenuti
        strF.Alignment = StringAlignment.Center : strF.LineAlignment = StringAlignment.Center
        ' Each header cell gets its caption centred and its border drawn after the text.
        fnt3 = New RectangleF(rett.X, rett.Y, rett.Width, rett.Height)
        g.DrawString("Quote", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, rett)
        fnt3 = New RectangleF(RectSt.X, RectSt.Y, RectSt.Width, RectSt.Height)
        g.DrawString("Stroud", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, RectSt)
        fnt3 = New RectangleF(RectBB.X, RectBB.Y, RectBB.Width, RectBB.Height)
        g.DrawString("Burland & Burbidge", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, RectBB)
        fnt3 = New RectangleF(RectJ.X, RectJ.Y, RectJ.Width, RectJ.Height)
        g.DrawString("Jamiolkowski", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, RectJ)
        fnt3 = New RectangleF(RectT.X, RectT.Y, RectT.Width, RectT.Height)
        g.DrawString("Tornaghi et al.", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, RectT)
        fnt3 = New RectangleF(RectS.X, RectS.Y, RectS.Width, RectS.Height)
        g.DrawString("Schmertmann", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, RectS)
        fnt3 = New RectangleF(RectD.X, RectD.Y, RectD.Width, RectD.Height)
        g.DrawString("D'Apollonia", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, RectD)
        fnt3 = New RectangleF(RectS_M.X, RectS_M.Y, RectS_M.Width, RectS_M.Height)
        g.DrawString("Schultze & Menzebach", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, RectS_M)
        fnt3 = New RectangleF(RectW.X, RectW.Y, RectW.Width, RectW.Height)
        g.DrawString("Webb", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, RectW)
        fnt3 = New RectangleF(RectS_M1.X, RectS_M1.Y, RectS_M1.Width, RectS_M1.Height)
        g.DrawString("Media", ff, brBlu, fnt3, strF)
        g.DrawRectangle(pn, RectS_M1)


        ' With no result rows, gs_risz cannot be scaled. A single 200-pixel red message box
        ' spanning the full width replaces the body, and every GDI object created so far is
        ' disposed before returning.
        If gs_numris <= 0 Then
            fnt3 = New RectangleF(rett.X, rett.Bottom, Rect.Width, 200)
            g.DrawString("Calcoli non eseguiti", ff, Brushes.Red, fnt3, strF)
            g.DrawRectangle(pn, Rectangle.Round(fnt3))
            ff.Dispose() : pn.Dispose()
            brBlu.Dispose() : pnLinea.Dispose() : strF.Dispose()
            Exit Sub
        End If

        ' The header font and pen are released here; the depth column gets its own 15-pixel font,
        ' and pn is recreated further down for the column borders.
        ff.Dispose()
        pn.Dispose()

        'colonna rappresentazione grafica dei risultati
        Dim i As Integer
        ' Pixels per unit of depth. The span adds one gs_pascal so the last row still gets a band
        ' of one step. Example: rettPn.Height 950 and gs_risz = 3, 2, 1 with step 1 give 950 / 3 =
        ' 316.7 px per unit.
        Dim FattoreScalaQ As Single = rettPn.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
        ff = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        ' Depth labels sit at the top of their band (Near); a blue line marks each band's lower
        ' edge.
        strF.Alignment = StringAlignment.Center : strF.LineAlignment = StringAlignment.Near
        ' In this mode every row is labelled, each band reaching from its own depth to the next
        ' one.
        If gs_pundov = TipoOrizz.cpass Then
            For i = 0 To gs_numris - 1
                If i <> gs_numris - 1 Then
                    ' Rows are offset from rettPn.Top by their distance from gs_risz(0). With the
                    ' example values, row 1 starts 316.7 px down and is 316.7 px tall.
                    fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, (gs_risz(i) - gs_risz(i + 1)) * FattoreScalaQ)
                Else
                    ' The last row has no successor, so its band is one gs_pascal tall and ends
                    ' exactly at rettPn's bottom edge.
                    fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, gs_pascal * FattoreScalaQ)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), ff, brBlu, fnt3, strF)
                g.DrawLine(pnLinea, fnt3.Left, fnt3.Bottom, fnt3.Right, fnt3.Bottom)
            Next i
        ElseIf gs_pundov = 1 Then
            ' When gs_pundov is 1, label density follows the step: above 0.5 every row, above 0.1
            ' up to 0.5 every fourth row, exactly 0.1 every fifth row. A step below 0.1 draws no
            ' depth labels in this branch.
            If gs_pascal > 0.5 Then
                For i = 0 To gs_numris - 1
                    If i <> gs_numris - 1 Then
                        fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, (gs_risz(i) - gs_risz(i + 1)) * FattoreScalaQ)
                    Else
                        fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, gs_pascal * FattoreScalaQ)
                    End If

                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), ff, brBlu, fnt3, strF)
                    g.DrawLine(pnLinea, fnt3.Left, fnt3.Bottom, fnt3.Right, fnt3.Bottom)
                Next i
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                ' Only every fourth row gets a label. For i = 0 the band reaches down to
                ' gs_risz(4), or to the bottom of the last row when there are fewer.
                For i = 0 To gs_numris - 1
                    If i Mod 4 = 0 Then
                        If i = 0 Then
                            fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, (gs_risz(i) - If(i + 4 < gs_numris, gs_risz(i + 4), gs_risz(gs_numris - 1) - gs_pascal)) * FattoreScalaQ)
                        Else
                            If i <> gs_numris - 1 Then
                                ' With a uniform step, the height gs_risz(i-3) - gs_risz(i+1)
                                ' equals four steps. For example, step 0.25 at i = 4 gives 1.0
                                ' units, so the band starts at row 4 and covers rows 4 to 7 before
                                ' its bottom line.
                                fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * FattoreScalaQ)
                            Else
                                ' A labelled last row (i a multiple of 4 and equal to gs_numris -
                                ' 1) gets a one-step band, like the per-row layout.
                                fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, gs_pascal * FattoreScalaQ)
                            End If
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), ff, brBlu, fnt3, strF)
                        g.DrawLine(pnLinea, fnt3.Left, fnt3.Bottom, fnt3.Right, fnt3.Bottom)
                    End If
                Next i
            ElseIf gs_pascal = 0.1 Then
                ' Only every fifth row gets a label. For i = 0 the band reaches down to
                ' gs_risz(5), or to the bottom of the last row when there are fewer.
                For i = 0 To gs_numris - 1
                    If i Mod 5 = 0 Then
                        If i = 0 Then
                            fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, (gs_risz(i) - If(i + 5 < gs_numris, gs_risz(i + 5), gs_risz(gs_numris - 1) - gs_pascal)) * FattoreScalaQ)
                        Else
                            If i <> gs_numris - 1 Then
                                ' Same scheme as the quarter-step case with five rows per band. At
                                ' i = 5 the height is gs_risz(1) - gs_risz(6), which is five steps
                                ' of 0.1 = 0.5 units.
                                fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * FattoreScalaQ)
                            Else
                                fnt3 = New RectangleF(rettPn.Left, rettPn.Top + (gs_risz(0) - gs_risz(i)) * FattoreScalaQ, rettPn.Width, gs_pascal * FattoreScalaQ)
                            End If
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), ff, brBlu, fnt3, strF)
                        g.DrawLine(pnLinea, fnt3.Left, fnt3.Bottom, fnt3.Right, fnt3.Bottom)
                    End If
                Next i
            End If
        End If
        ff.Dispose()
        ' The border pen was disposed after the header; it is recreated for the outlines of the
        ' depth column and all result columns.
        pn = New Pen(Color.Black, 2)
        g.DrawRectangle(pn, rettPn)

        'disegno colonna Stroud
        If gs_spt_e_stroud = True Then
            ' Stroud and Burland & Burbidge pass two different arrays, so each row can show a
            ' min–max range in two colours.
            DisegnaGraficoMinMax(gs_risspt_emin_stroud, gs_risspt_emax_stroud, RectSt_M, g, Color.FromArgb(255, 190, 53, 236), Color.FromArgb(255, 252, 133, 231))
        Else
            DisegnaGraficoNonDisponibile(RectSt_M, g)
        End If
        ' Every body column's border is drawn after its content, so plotted values never overdraw
        ' the outline.
        g.DrawRectangle(pn, RectSt_M)
        'disegno colonna Burland & Burbidge
        If gs_spt_e_burbur = True Then
            DisegnaGraficoMinMax(gs_risspt_emin_burbur, gs_risspt_emax_burbur, RectBB_M, g, Color.FromArgb(255, 97, 28, 255), Color.FromArgb(255, 117, 117, 255))
        Else
            DisegnaGraficoNonDisponibile(RectBB_M, g)
        End If
        g.DrawRectangle(pn, RectBB_M)
        'disegno colonna Jamiolkowski
        If gs_spt_e_jamiol = True Then
            If gs_spt_ejamiol_sisab = True Then
                ' Methods with a single result pass the same array as both minimum and maximum, in
                ' one colour.
                DisegnaGraficoMinMax(gs_risspt_e_jamiol, gs_risspt_e_jamiol, RectJ_M, g, Color.FromArgb(255, 0, 0, 255), Color.FromArgb(255, 0, 0, 255))
            Else
                ' The method is enabled but its second flag is off, so a placeholder helper is
                ' drawn instead of values. D'Apollonia, Schultze & Menzebach and Webb use
                ' different placeholder helpers below.
                DisegnaGraficoNoSabbia(RectJ_M, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(RectJ_M, g)
        End If
        g.DrawRectangle(pn, RectJ_M)
        'disegno colonna Tornaghi et al.
        If gs_spt_e_tornag = True Then
            If gs_spt_etornag_sisab = True Then
                DisegnaGraficoMinMax(gs_risspt_e_tornag, gs_risspt_e_tornag, RectT_M, g, Color.FromArgb(255, 97, 28, 255), Color.FromArgb(255, 97, 28, 255))
            Else
                DisegnaGraficoNoSabbia(RectT_M, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(RectT_M, g)
        End If
        g.DrawRectangle(pn, RectT_M)
        'disegno colonna Schmertmann
        If gs_spt_e_schmer = True Then
            If gs_spt_eschmer_sisab = True Then
                DisegnaGraficoMinMax(gs_risspt_e_schmer, gs_risspt_e_schmer, RectS_M2, g, Color.FromArgb(255, 148, 21, 232), Color.FromArgb(255, 148, 21, 232))
            Else
                DisegnaGraficoNoSabbia(RectS_M2, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(RectS_M2, g)
        End If
        g.DrawRectangle(pn, RectS_M2)
        'disegno colonna D'Apollonia
        If gs_spt_e_dapoll = True Then
            If gs_spt_edapoll_sisab = True Then
                DisegnaGraficoMinMax(gs_risspt_e_dapoll, gs_risspt_e_dapoll, RectD_M, g, Color.FromArgb(255, 190, 53, 236), Color.FromArgb(255, 190, 53, 236))
            Else
                DisegnaGraficoNoSabbiaSovraconsolidata(RectD_M, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(RectD_M, g)
        End If
        g.DrawRectangle(pn, RectD_M)
        'disegno colonna Schultze & Menzebach
        If gs_spt_e_scmenz = True Then
            If gs_spt_escmenz_sisab = True Then
                DisegnaGraficoMinMax(gs_risspt_e_scmenz, gs_risspt_e_scmenz, RectSM_M, g, Color.FromArgb(255, 240, 21, 240), Color.FromArgb(255, 240, 21, 240))
            Else
                DisegnaGraficoNoSabbiaSottoFalda(RectSM_M, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(RectSM_M, g)
        End If
        g.DrawRectangle(pn, RectSM_M)
        'disegno colonna Webb
        If gs_spt_e_webb = True Then
            If gs_spt_ewebb_sisab = True Then
                DisegnaGraficoMinMax(gs_risspt_e_webb, gs_risspt_e_webb, RectW_M, g, Color.FromArgb(255, 252, 133, 231), Color.FromArgb(255, 252, 133, 231))
            Else
                DisegnaGraficoNoSabbiaSottoFalda(RectW_M, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(RectW_M, g)
        End If
        g.DrawRectangle(pn, RectW_M)
        'disegno colonna media
        If gs_spt_e_webb = False And gs_spt_e_scmenz = False And gs_spt_e_dapoll = False And gs_spt_e_tornag = False And gs_spt_e_stroud = False And gs_spt_e_burbur = False And gs_spt_e_jamiol = False And gs_spt_e_schmer = False Then
            ' The average column is blank only when all eight method flags are off. The _sisab
            ' flags are not checked here, so gs_risspt_e_medio is plotted whenever any method is
            ' enabled.
            DisegnaGraficoNonDisponibile(RectMedia_M, g)
        Else
            DisegnaGraficoMinMax(gs_risspt_e_medio, gs_risspt_e_medio, RectMedia_M, g, Color.FromArgb(255, 255, 0, 128), Color.FromArgb(255, 255, 0, 128))
        End If

        g.DrawRectangle(pn, RectMedia_M)

        ' Disposes the objects shared across the whole call; the depth font was already released
        ' after the depth column.
        brBlu.Dispose() : pnLinea.Dispose() : pn.Dispose()
        strF.Dispose()

    End Sub

    ''' <summary>
    ''' nf is the output path, and lar and alt are the bitmap width and height in pixels. The
    ''' drawing fills the entire bitmap.
    ''' </summary>
    Public Sub SalvaDisegnoSptE(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bmm As Bitmap
        Dim gc As Graphics
        Dim ret As Rectangle
        bmm = New Bitmap(lar, alt)
        gc = Graphics.FromImage(bmm)
        Try
        ' Clearing to white is needed because areas that DisegnaSptE leaves unpainted would
        ' otherwise stay transparent, and JPEG has no alpha channel.
        gc.Clear(Color.White)
        ret = New Rectangle(0, 0, bmm.Width, bmm.Height)
        DisegnaSptE(gc, ret)
        bmm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            ' Finally releases the Graphics before its bitmap, even when drawing or saving throws;
            ' the exception still propagates to the caller.
            gc.Dispose()
            bmm.Dispose()
        End Try
    End Sub

End Module

' Draws a table of angle-of-friction results, as its title strings say, into the rectangle rf on a
' Graphics surface. It lays out a gradient title band, a header row with a depth column followed
' by six method columns, and a body column under each header cell. Depth labels are placed with a
' vertical scale taken from the shared results gs_risz, gs_numris and gs_pascal. Each method
' column is then filled by DisegnaGrafico or by a placeholder routine, chosen by shared flags. If
' gs_numris is not positive, only the header and a notice are drawn before an early return.
Imports System.Drawing.Drawing2D
Imports IS_MideVanBase.Servizi
Imports IS_Esterni

Partial Public Module ModuloDisegna

#Region " Definizioni diagrammi "

    ''' <summary>
    ''' All geometry comes from rf, so the table scales with the target rectangle. The brush b, the
    ''' pen p_ci and the StringFormat sf live for the whole call and are disposed at both exits.
    ''' </summary>
    Public Sub DisegnaSptFi_2(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim b As Brush = New SolidBrush(Color.DarkBlue)
        Dim fff As Font


        Dim p_ci As New Pen(Color.DarkBlue)
        Dim rectf As RectangleF

#Region " ...AREE "

        Dim r, rb, rc, rd, re, rf1, rg, rh As Rectangle
        ' The title band is inset 10 px on the left, top and right, and is one tenth of rf tall.
        ' For example, rf = (0,0,800,600) gives r = (10,10,780,60).
        r = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, (rf.Height / 10))
        Dim rd00, rd5, rd6, rd7, rd8, rd9, rd10 As Rectangle
        ' The depth header cell sits 10 px below the title band, one tenth of its width wide and
        ' one twelfth of rf tall: (10,80,78,50) in the example.
        rd00 = New Rectangle(r.X, r.Bottom + 10, (r.Width / 10), rf.Height / 12)

        ' Each method header is chained to the right edge of the previous one, with width (r.Width
        ' - rd00.Width)/6. In the example that is (780-78)/6 = 117, with rd10 starting at x = 88.
        rd10 = New Rectangle(rd00.Right, rd00.Top, (r.Width - rd00.Width) / 6, rd00.Height)
        rd9 = New Rectangle(rd10.Right, rd00.Top, (r.Width - rd00.Width) / 6, rd00.Height)
        rd8 = New Rectangle(rd9.Right, rd00.Top, (r.Width - rd00.Width) / 6, rd00.Height)
        rd7 = New Rectangle(rd8.Right, rd00.Top, (r.Width - rd00.Width) / 6, rd00.Height)
        rd6 = New Rectangle(rd7.Right, rd00.Top, (r.Width - rd00.Width) / 6, rd00.Height)
        ' The last header stretches to r.Right, so any rounding left over from the other widths is
        ' absorbed there and the row ends flush with the title band.
        rd5 = New Rectangle(rd6.Right, rd00.Top, r.Right - rd6.Right, rd00.Height)

        ' Each body column shares X and width with the header above it and runs down to 10 px
        ' above rf's bottom: 600-10-130 = 460 px tall in the example.
        rb = New Rectangle(rd00.X, rd00.Bottom, rd00.Width, rf.Bottom - 10 - rd00.Bottom)
        rc = New Rectangle(rd10.X, rd10.Bottom, rd10.Width, rf.Bottom - 10 - rd10.Bottom)
        rd = New Rectangle(rd9.X, rd9.Bottom, rd9.Width, rf.Bottom - 10 - rd9.Bottom)
        re = New Rectangle(rd8.X, rd8.Bottom, rd8.Width, rf.Bottom - 10 - rd8.Bottom)
        rf1 = New Rectangle(rd7.X, rd7.Bottom, rd7.Width, rf.Bottom - 10 - rd7.Bottom)
        rg = New Rectangle(rd6.X, rd6.Bottom, rd6.Width, rf.Bottom - 10 - rd6.Bottom)
        rh = New Rectangle(rd5.X, rd5.Bottom, rd5.Width, rf.Bottom - 10 - rd5.Bottom)

#End Region

        Dim b2 As Brush
        Dim k As Integer
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        Dim penspes As Pen = New Pen(Color.Black, 2)

        b2 = New LinearGradientBrush(r, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(b2, r)
        b2.Dispose()

        ' The title font is a quarter of the band height, in pixels, so it grows with the band.
        fff = New Font("Times new roman", r.Height / 4, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rectf = New RectangleF(r.X, r.Y, r.Width, r.Height)

        ' If gs_punpro matches neither case, no title text is written, but the band border is
        ' still drawn.
        If gs_punpro = TipoProva.spt Then

            g.DrawString("Risultati Angolo di Attrito per la prova S.P.T. [gradi]", fff, b, rectf, sf)

        ElseIf gs_punpro = TipoProva.dp Then

            g.DrawString("Risultati Angolo di Attrito per la prova D.P. [gradi]", fff, b, rectf, sf)

        End If

        fff.Dispose()
        g.DrawRectangle(penspes, r)

        ' The header font is one fifth of the header cell height. The previous font was disposed
        ' above, before this reassignment.
        fff = New Font("Times new roman", rd00.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)
        penspes.Dispose()
        penspes = New Pen(Color.Black, 2)

        ' rectf still holds the title band here, so the demo notice sits at the band's bottom
        ' edge, below the centred title.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fff, Brushes.Red, rectf, sf)
        End If

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rectf = New RectangleF(rd00.X, rd00.Y, rd00.Width, rd00.Height)
        g.DrawString("Quote", fff, b, rectf, sf)
        g.DrawRectangle(penspes, rd00)

        rectf = New RectangleF(rd10.X, rd10.Y, rd10.Width, rd10.Height)
        g.DrawString("De Mello", fff, b, rectf, sf)
        g.DrawRectangle(penspes, rd10)

        rectf = New RectangleF(rd9.X, rd9.Y, rd9.Width, rd9.Height)
        g.DrawString("Mitchell", fff, b, rectf, sf)
        g.DrawRectangle(penspes, rd9)

        rectf = New RectangleF(rd8.X, rd8.Y, rd8.Width, rd8.Height)
        g.DrawString("Hatanaka & Uchida", fff, b, rectf, sf)
        g.DrawRectangle(penspes, rd8)

        rectf = New RectangleF(rd7.X, rd7.Y, rd7.Width, rd7.Height)
        g.DrawString("Schmertmann 1975", fff, b, rectf, sf)
        g.DrawRectangle(penspes, rd7)

        rectf = New RectangleF(rd6.X, rd6.Y, rd6.Width, rd6.Height)
        g.DrawString("Schmertmann 1978", fff, b, rectf, sf)
        g.DrawRectangle(penspes, rd6)

        rectf = New RectangleF(rd5.X, rd5.Y, rd5.Width, rd5.Height)
        g.DrawString("Malcev", fff, b, rectf, sf)
        g.DrawRectangle(penspes, rd5)

        ' Exit Sub skips the cleanup at the end of the method, so every drawing object created so
        ' far is disposed here first.
        If gs_numris <= 0 Then
            rectf = New RectangleF(rd00.X, rd00.Bottom, r.Width, 200)
            g.DrawString("Calcoli non eseguiti", fff, Brushes.Red, rectf, sf)
            g.DrawRectangle(penspes, Rectangle.Round(rectf))
            fff.Dispose()
            penspes.Dispose()
            b.Dispose()
            p_ci.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        fff.Dispose()
        penspes.Dispose()


        Dim scalav As Single  'fattore di scala verticale

        ' The scale is pixels per depth unit. gs_risz(0) is placed at the top, and the span gets
        ' one extra gs_pascal step so the last row has height. For example, depths 100 down to 95
        ' with step 0.5 give a span of 5.5, and 460/5.5 ≈ 83.6 px.
        scalav = rb.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
        fff = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near

        ' Each label box runs from its own depth to the next one, and the last box is one
        ' gs_pascal tall. Text goes at the top of the box, and a line at the bottom separates
        ' rows. With 100 then 99.5, row 0 is 0.5*83.6 ≈ 41.8 px tall.
        If gs_pundov = TipoOrizz.cpass Then  'scala livello ovest
            For k = 0 To gs_numris - 1
                If k <> gs_numris - 1 Then
                    rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, (gs_risz(k) - gs_risz(k + 1)) * scalav)
                Else
                    rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, gs_pascal * scalav)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(k)), fff, b, rectf, sf)
                g.DrawLine(p_ci, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
            Next k

        ElseIf gs_pundov = 1 Then 'scala livello est

            ' Label density depends on gs_pascal: above 0.5 every row is labelled, from above 0.1
            ' up to 0.5 every fourth row, and at exactly 0.1 every fifth row. Smaller steps get no
            ' labels.
            If gs_pascal > 0.5 Then
                For k = 0 To gs_numris - 1
                    If k <> gs_numris - 1 Then
                        rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, (gs_risz(k) - gs_risz(k + 1)) * scalav)
                    Else
                        rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, gs_pascal * scalav)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(k)), fff, b, rectf, sf)
                    g.DrawLine(p_ci, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
                Next k

            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                For k = 0 To gs_numris - 1
                    If k Mod 4 = 0 Then
                        If k = 0 Then
                            ' If fewer than five rows exist, the first box instead ends one step
                            ' below the last depth.
                            rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, (gs_risz(k) - If(k + 4 < gs_numris, gs_risz(k + 4), gs_risz(gs_numris - 1) - gs_pascal)) * scalav)
                        ElseIf k <> gs_numris - 1 Then
                            ' Here k is at least 4. With even spacing, risz(k-3) - risz(k+1) spans
                            ' four steps, so the box starting at row k ends at row k+4. With step
                            ' 0.25 that is 1.0 depth unit.
                            rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, (gs_risz(k - 3) - gs_risz(k + 1)) * scalav)
                        Else
                            rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, gs_pascal * scalav)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(k)), fff, b, rectf, sf)
                        g.DrawLine(p_ci, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
                    End If
                Next k

            ElseIf gs_pascal = 0.1 Then
                For k = 0 To gs_numris - 1
                    If k Mod 5 = 0 Then
                        If k = 0 Then
                            ' This is the same scheme with groups of five. The fallback covers
                            ' fewer than six rows.
                            rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, (gs_risz(k) - If(k + 5 < gs_numris, gs_risz(k + 5), gs_risz(gs_numris - 1) - gs_pascal)) * scalav)
                        ElseIf k <> gs_numris - 1 Then
                            ' Here k is at least 5, and risz(k-4) - risz(k+1) spans five steps.
                            rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, (gs_risz(k - 4) - gs_risz(k + 1)) * scalav)
                        Else
                            rectf = New RectangleF(rb.Left, rb.Top + (gs_risz(0) - gs_risz(k)) * scalav, rb.Width, gs_pascal * scalav)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(k)), fff, b, rectf, sf)
                        g.DrawLine(p_ci, rectf.Left, rectf.Bottom, rectf.Right, rectf.Bottom)
                    End If
                Next

            End If
        End If

        fff.Dispose()
        ' penspes was disposed before the label pass and is recreated here for the column borders.
        penspes = New Pen(Color.Black, 2)
        g.DrawRectangle(penspes, rb)

#Region " ..FI da Demello "

        ' Each method column either plots its result array in a fixed colour or shows a
        ' placeholder. The border is drawn afterwards so it stays on top of the content.
        If gs_spt_fi_demello Then
            DisegnaGrafico(gs_risspt_fi_demello, rc, g, Color.FromArgb(255, 88, 170, 50))
        Else
            DisegnaGraficoNonDisponibile(rc, g)
        End If
        g.DrawRectangle(penspes, rc)
#End Region

#Region " ..FI da Mitchell "

        If gs_spt_fi_mitchel Then
            ' Mitchell has a second flag that chooses between the plot and
            ' DisegnaGraficoNoGrafico.
            If gs_spt_fimitche_siint Then
                DisegnaGrafico(gs_risspt_fi_mitchel, rd, g, Color.FromArgb(255, 195, 225, 18))
            Else
                DisegnaGraficoNoGrafico(rd, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rd, g)
        End If
        g.DrawRectangle(penspes, rd)
#End Region

#Region " ..FI da Hatanaka & Uchida "

        If gs_spt_fi_hatuch Then
            DisegnaGrafico(gs_risspt_fi_hatuch, re, g, Color.FromArgb(255, 255, 255, 2))
        Else
            DisegnaGraficoNonDisponibile(re, g)
        End If
        g.DrawRectangle(penspes, re)

#End Region

#Region " ..FI da Schmertmann 1975 "

        If gs_spt_fi_schmer75 Then
            DisegnaGrafico(gs_risspt_fi_schmer75, rf1, g, Color.FromArgb(255, 245, 160, 12))
        Else
            DisegnaGraficoNonDisponibile(rf1, g)
        End If
        g.DrawRectangle(penspes, rf1)

#End Region

#Region " ..FI da Schmertmann 1978 "
        If gs_spt_fi_schmer78 Then
            ' Schmertmann 1978 and Malcev each have a second flag that routes to
            ' DisegnaGraficoNoSabbia instead of the plot.
            If gs_spt_fischm78_sisab Then
                DisegnaGrafico(gs_risspt_fi_schmer78, rg, g, Color.FromArgb(255, 235, 50, 45))
            Else
                DisegnaGraficoNoSabbia(rg, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rg, g)
        End If
        g.DrawRectangle(penspes, rg)

#End Region
#Region " ..FI da Malcev "
        If gs_spt_fi_malcev Then
            If gs_spt_fimalcev_sisab Then
                DisegnaGrafico(gs_risspt_fi_malcev, rh, g, Color.FromArgb(255, 210, 15, 125))
            Else
                DisegnaGraficoNoSabbia(rh, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(rh, g)
        End If
        g.DrawRectangle(penspes, rh)

#End Region

        ' fff is not disposed here because it was already released before the columns were drawn.
        b.Dispose()
        p_ci.Dispose()
        penspes.Dispose()
        sf.Dispose()

    End Sub

#End Region

End Module

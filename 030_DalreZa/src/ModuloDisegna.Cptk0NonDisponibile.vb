' Draws the results page for the at-rest coefficient of a C.P.T. test onto a given Graphics area,
' and can save that page as a JPEG. DisegnaCptk0 lays out a title band, two header cells and two
' data columns below them. The left column lists the gs_risz depths, scaled to fit. The right
' column is either drawn by DisegnaGraficoDouble from gs_riscpt_k0_kulmay or holds a vertical red
' notice. All data comes from module-level state (gs_numris, gs_risz, gs_pascal, gs_pundov,
' gs_cpt_k0_kulmay, g_dp), which must be filled before drawing. SalvaDisegnoCptk0 runs the same
' drawing on an in-memory bitmap, TrovaTacca maps a maximum to a tick step, and each private
' helper prints one fixed notice.
Imports DalreZa.Module1

Partial Public Module ModuloDisegna
    ''' <summary>
    ''' Paints the whole page inside rf. The caller keeps ownership of g, while the pens, brush,
    ''' fonts and string format created here are disposed on both the early and the normal return.
    ''' Every position is derived from rf alone, so the same routine serves on-screen painting and
    ''' the bitmap export.
    ''' </summary>
    Public Sub DisegnaCptk0(ByVal g As System.Drawing.Graphics, ByVal rf As System.Drawing.Rectangle)
        Dim br As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.DarkBlue)
        Dim p As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.DarkBlue)
        Dim fo As System.Drawing.Font
        Dim i As Int32
        Dim pe As System.Drawing.Pen
        Dim lin As System.Drawing.Drawing2D.LinearGradientBrush
        Dim r As System.Drawing.RectangleF
        Dim rit, rdati, rqui, rkul, rdatiright As System.Drawing.Rectangle
        Dim spk As Single
        Dim sf As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.LineLimit)
        ' VB's / always divides in floating point, and the Double is rounded to Integer for each
        ' Rectangle. For rf = 0,0,800,600: rit = 10,10,780,60; rqui = 10,80,195,50; rkul =
        ' 205,80,585,50; rdati = 10,130,195,460; rdatiright = 205,130,585,460. Both columns
        ' therefore end 10 px above rf's bottom.
        rit = New System.Drawing.Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 10)
        rqui = New System.Drawing.Rectangle(rit.X, rit.Bottom + 10, rit.Width / 4, rf.Height / 12)
        rkul = New System.Drawing.Rectangle(rqui.Right, rqui.Top, rit.Width - rqui.Width, rqui.Height)
        rdati = New System.Drawing.Rectangle(rqui.X, rqui.Bottom, rqui.Width, rf.Bottom - 10 - rqui.Bottom)
        rdatiright = New System.Drawing.Rectangle(rkul.X, rkul.Bottom, rkul.Width, rf.Bottom - 10 - rkul.Bottom)
        pe = New System.Drawing.Pen(System.Drawing.Color.Black, 2)
        ' Light blue fades to white diagonally across the title band. The gradient brush serves
        ' only this one fill, so it is disposed straight away.
        lin = New System.Drawing.Drawing2D.LinearGradientBrush(rit, System.Drawing.Color.FromArgb(255, 137, 172, 228), System.Drawing.Color.White, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(lin, rit)
        lin.Dispose()
        ' Font height is a fifth of the band height, e.g. a 60 px band gives a 12 px font.
        fo = New System.Drawing.Font("Times new roman", rit.Height / 5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rit.X, rit.Y, rit.Width, rit.Height)
        g.DrawString("Risultati Coeff. Spinta a Riposo per la prova C.P.T. [-]", fo, br, r, sf)
        fo.Dispose()
        ' The outline is drawn after the gradient fill so the border stays on top of it.
        g.DrawRectangle(pe, rit)
        fo = New System.Drawing.Font("Times new roman", rqui.Height / 5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        pe.Dispose()
        pe = New System.Drawing.Pen(System.Drawing.Color.Black, 2)
        ' The DEMO notice reuses r, which still holds the title rectangle, and uses the
        ' header-sized font. LineAlignment Far places it along the bottom edge of the title band,
        ' below the centred title.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fo, System.Drawing.Brushes.Red, r, sf)
        End If
        ' This resets the alignment because the DEMO branch may have left LineAlignment at Far.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rqui.X, rqui.Y, rqui.Width, rqui.Height)
        g.DrawString("Quote", fo, br, r, sf)
        g.DrawRectangle(pe, rqui)
        r = New System.Drawing.RectangleF(rkul.X, rkul.Y, rkul.Width, rkul.Height)
        g.DrawString("Kulhawy & Mayne", fo, br, r, sf)
        g.DrawRectangle(pe, rkul)


        ' Without results, the data columns are replaced by one red notice under the headers, 200
        ' px high and the full title width. Every local drawing object is disposed here because
        ' the method leaves early.
        If gs_numris <= 0 Then
            r = New System.Drawing.RectangleF(rqui.X, rqui.Bottom, rit.Width, 200)
            g.DrawString("Calcoli non eseguiti", fo, System.Drawing.Brushes.Red, r, sf)
            g.DrawRectangle(pe, System.Drawing.Rectangle.Round(r))
            fo.Dispose()
            pe.Dispose()
            br.Dispose()
            p.Dispose()
            sf.Dispose()
            Exit Sub
        End If
        fo.Dispose()
        pe.Dispose()
        ' spk is pixels per depth unit. The depth span is widened by gs_pascal so the last row's
        ' band, gs_pascal tall, ends exactly at rdati.Bottom. Example: gs_risz = 10.0, 9.8 … 9.0
        ' (six rows) with gs_pascal 0.2 gives 460 / 1.2 ≈ 383.3 px per unit, and the last band
        ' runs from 513.3 to 590.
        spk = (rdati.Height) / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
        ' Labels use a fixed 15 px font whatever the panel size. Each label sits at the top of its
        ' band, centred horizontally.
        fo = New System.Drawing.Font("Times new roman", 15, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        ' With TipoOrizz.cpass, or with gs_pundov = 1 and gs_pascal above 0.5, every row is
        ' labelled. With gs_pundov = 1, gs_pascal in (0.1, 0.5] labels every fourth row and
        ' exactly 0.1 labels every fifth. Any other combination leaves the column empty apart from
        ' its frame.
        If gs_pundov = TipoOrizz.cpass Then
            'scrivo tutte le quote z
            For i = 0 To gs_numris - 1
                'scala verticale 
                If i <> gs_numris - 1 Then
                    ' Each band runs from row i's depth to row i+1's, so the separator at its
                    ' bottom lands where the next label starts. Bands stack downward only while
                    ' gs_risz decreases along the index.
                    r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, (gs_risz(i) - gs_risz(i + 1)) * spk)
                Else
                    ' The last row gets a gs_pascal-tall band, matching the extra term added to
                    ' the span in spk.
                    r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, gs_pascal * spk)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), fo, br, r, sf)
                g.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)
            Next
        ElseIf gs_pundov = 1 Then
            If gs_pascal > 0.5 Then
                For i = 0 To gs_numris - 1
                    'scala verticale 
                    If i <> gs_numris - 1 Then
                        r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, (gs_risz(i) - gs_risz(i + 1)) * spk)
                    Else
                        r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, gs_pascal * spk)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), fo, br, r, sf)
                    g.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)
                Next

            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                'scrivo una quota z ogni 4 passi
                For i = 0 To gs_numris - 1

                    ' Only rows whose index is a multiple of 4 get a label and a separator.
                    If ((i Mod 4) = 0) Then
                        'scala verticale 
                        If i = 0 Then
                            ' The first label's band runs down to row i + 4, or to the last row
                            ' when there are fewer than five results.
                            r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, (gs_risz(i) - gs_risz(Math.Min(i + 4, gs_numris - 1))) * spk)
                        ElseIf i <> gs_numris - 1 Then
                            ' Later labelled rows get a band of gs_risz(i - 3) - gs_risz(i + 1),
                            ' which is four row spacings. With a uniform 0.2 step at i = 4 this is
                            ' gs_risz(1) - gs_risz(5) = 0.8, so the band reaches row 8, where the
                            ' next label begins.
                            r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * spk)
                        Else
                            ' A last row whose index is a multiple of 4 gets the same
                            ' gs_pascal-tall closing band as in the every-row case.
                            r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, gs_pascal * spk)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), fo, br, r, sf)
                        g.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)
                    End If
                Next

            ElseIf gs_pascal = 0.1 Then
                'scrivo una quota z ogni 5 passi
                For i = 0 To gs_numris - 1

                    ' Only rows whose index is a multiple of 5 are labelled.
                    If ((i Mod 5) = 0) Then
                        'scala verticale 
                        If i = 0 Then
                            ' The first label's band runs down to row i + 5, or to the last row
                            ' when there are fewer than six results.
                            r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, (gs_risz(i) - gs_risz(Math.Min(i + 5, gs_numris - 1))) * spk)
                        ElseIf i <> gs_numris - 1 Then
                            ' Here the band covers gs_risz(i - 4) - gs_risz(i + 1), five row
                            ' spacings. For a uniform 0.1 step at i = 5 that is 0.5, ending at row
                            ' 10.
                            r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * spk)
                        Else
                            r = New System.Drawing.RectangleF(rdati.Left, rdati.Top + (gs_risz(0) - gs_risz(i)) * spk, rdati.Width, gs_pascal * spk)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), fo, br, r, sf)
                        g.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)
                    End If
                Next
            End If
        End If
        ' pe is recreated because the earlier pen was disposed before the labels were drawn. The
        ' frame of the left column is drawn whether or not any labels were written.
        fo.Dispose()
        pe = New System.Drawing.Pen(System.Drawing.Color.Black, 2)
        g.DrawRectangle(pe, rdati)
        ' gs_cpt_k0_kulmay decides whether the right column plots the gs_riscpt_k0_kulmay values
        ' or shows the red "not calculated" notice. The frame is drawn afterwards so it sits over
        ' either one.
        If gs_cpt_k0_kulmay Then
            DisegnaGraficoDouble(gs_riscpt_k0_kulmay, rdatiright, g, Drawing.Color.FromArgb(255, 245, 108, 101))
        Else
            DisegnaGraficoNonDisponibile(rdatiright, g)
        End If
        g.DrawRectangle(pe, rdatiright)

        br.Dispose()
        p.Dispose()
        pe.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' lar and alt set both the bitmap size in pixels and the page rectangle passed to
    ''' DisegnaCptk0, so every proportion in the layout follows from them.
    ''' </summary>
    Public Sub SalvaDisegnoCptk0(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        'disegna su un apposito bitmap in memoria e 
        'salva il risultato in formato Jpeg presso il nome file assegnato
        Dim bmp As New Bitmap(lar, alt)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Try
            ' A new Bitmap starts fully transparent and JPEG stores no transparency, so the page
            ' is cleared to white before drawing.
            g.Clear(System.Drawing.Color.White)
            DisegnaCptk0(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
            bmp.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            ' The Graphics is released before the bitmap it draws on, even when drawing or saving
            ' throws.
            g.Dispose()
            bmp.Dispose()
        End Try
    End Sub



    ''' <summary>
    ''' Returns a round tick step for an axis whose largest value is max. In most bands, max then
    ''' spans about three to five steps: 1.0 gives 0.3, 5.0 gives 1.5, 100 gives 25. Bands are
    ''' contiguous and include their upper bound, so 0.05 gives 0.01 but 0.051 gives 0.02. A NaN
    ''' input fails every comparison and yields the function's default result of 0.
    ''' </summary>
    Function TrovaTacca(ByVal max As Single) As Single
        ' Zero and negative maxima also land here and get 0.002.
        If max <= 0.01 Then Return 0.002
        If max > 0.01 And max <= 0.05 Then Return 0.01
        If max > 0.05 And max <= 0.09 Then Return 0.02
        If max > 0.09 And max <= 0.13 Then Return 0.03
        If max > 0.13 And max <= 0.17 Then Return 0.04
        If max > 0.17 And max <= 0.21 Then Return 0.05
        If max > 0.21 And max <= 0.25 Then Return 0.06
        If max > 0.25 And max <= 0.29 Then Return 0.07
        If max > 0.29 And max <= 0.33 Then Return 0.08
        If max > 0.33 And max <= 0.37 Then Return 0.09
        If max > 0.37 And max <= 0.45 Then Return 0.1
        If max > 0.45 And max <= 0.65 Then Return 0.15
        If max > 0.65 And max <= 0.85 Then Return 0.2
        If max > 0.85 And max <= 1.25 Then Return 0.3
        If max > 1.25 And max <= 1.65 Then Return 0.4
        If max > 1.65 And max <= 2.1 Then Return 0.5
        If max > 2.1 And max <= 2.5 Then Return 0.6
        If max > 2.5 And max <= 2.9 Then Return 0.7
        If max > 2.9 And max <= 3.3 Then Return 0.8
        If max > 3.3 And max <= 3.7 Then Return 0.9
        If max > 3.7 And max <= 4.1 Then Return 1
        If max > 4.1 And max <= 6.1 Then Return 1.5
        If max > 6.1 And max <= 8.1 Then Return 2
        If max > 8.1 And max <= 10.1 Then Return 2.5
        If max > 10.1 And max <= 13 Then Return 3
        If max > 13 And max <= 17 Then Return 4
        If max > 17 And max <= 21 Then Return 5
        If max > 21 And max <= 25 Then Return 6
        If max > 25 And max <= 29 Then Return 7
        If max > 29 And max <= 33 Then Return 8
        If max > 33 And max <= 37 Then Return 9
        If max > 37 And max <= 45 Then Return 10
        If max > 45 And max <= 61 Then Return 15
        If max > 61 And max <= 81 Then Return 20
        If max > 81 And max <= 110 Then Return 25
        If max > 110 And max <= 130 Then Return 30
        If max > 130 And max <= 170 Then Return 40
        If max > 170 And max <= 210 Then Return 50
        If max > 210 And max <= 250 Then Return 60
        If max > 250 And max <= 290 Then Return 70
        If max > 290 And max <= 330 Then Return 80
        If max > 330 And max <= 370 Then Return 90
        If max > 370 And max <= 410 Then Return 100
        If max > 410 And max <= 610 Then Return 150
        If max > 610 And max <= 810 Then Return 200
        If max > 810 And max <= 1100 Then Return 250
        If max > 1100 And max <= 1300 Then Return 300
        If max > 1300 And max <= 1700 Then Return 400
        If max > 1700 And max <= 2100 Then Return 500
        If max > 2100 And max <= 2430 Then Return 600
        If max > 2430 And max <= 2830 Then Return 700
        If max > 2830 And max <= 3230 Then Return 800
        If max > 3230 And max <= 3630 Then Return 900
        If max > 3630 And max <= 4200 Then Return 1000
        If max > 4200 And max <= 6200 Then Return 1500
        If max > 6200 And max <= 8200 Then Return 2000
        If max > 8200 And max <= 11000 Then Return 2500

        If max > 11000 And max <= 13000 Then Return 3000
        If max > 13000 And max <= 17000 Then Return 4000
        If max > 17000 And max <= 21000 Then Return 5000
        If max > 21000 And max <= 25000 Then Return 6000
        If max > 25000 And max <= 29000 Then Return 7000
        If max > 29000 And max <= 33000 Then Return 8000
        If max > 33000 And max <= 41000 Then Return 10000
        If max > 41000 And max <= 61000 Then Return 15000
        If max > 61000 And max <= 81000 Then Return 20000
        If max > 81000 And max <= 110000 Then Return 25000
        If max > 110000 And max <= 130000 Then Return 30000
        If max > 130000 And max <= 170000 Then Return 40000
        If max > 170000 And max <= 210000 Then Return 50000
        If max > 210000 And max <= 290000 Then Return 70000
        If max > 290000 And max <= 330000 Then Return 80000
        If max > 330000 And max <= 370000 Then Return 90000
        If max > 370000 And max <= 420000 Then Return 100000
        If max > 420000 And max <= 620000 Then Return 150000
        If max > 620000 And max <= 1100000 Then Return 200000
        If max > 1100000 And max <= 1300000 Then Return 300000
        If max > 1300000 And max <= 1700000 Then Return 400000
        If max > 1700000 And max <= 2100000 Then Return 500000
        If max > 2100000 And max <= 5000000 Then Return 1000000
        If max > 5000000 And max <= 20000000 Then Return 4000000
        ' Above 20,000,000 the step stays at 10,000,000, so the tick count keeps growing with max.
        If max > 20000000 Then Return 10000000

    End Function
    ''' <summary>
    ''' Writes the red notice as vertical text centred in rd. The font height is a fifth of rd's
    ''' width, e.g. 585 px gives 117 px. Brushes.Red is a shared stock brush, so only the font and
    ''' the format are disposed.
    ''' </summary>
    Private Sub DisegnaGraficoNonDisponibile(ByVal rd As System.Drawing.Rectangle, ByVal g As System.Drawing.Graphics)
        Dim ScalaRect As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.DirectionVertical)
        Dim fo As System.Drawing.Font
        Dim r As System.Drawing.RectangleF
        fo = New System.Drawing.Font("Times new roman", rd.Width / 5.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        ScalaRect.Alignment = StringAlignment.Center
        ScalaRect.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Risultati Non Calcolati", fo, System.Drawing.Brushes.Red, r, ScalaRect)
        fo.Dispose()
        ScalaRect.Dispose()
    End Sub
    ''' <summary>
    ''' Same layout and disposal as DisegnaGraficoNonDisponibile, with the notice that the method
    ''' applies only to sands. rd.Width / 5 still gives a fractional size because / divides in
    ''' floating point.
    ''' </summary>
    Private Sub DisegnaGraficoNoSabbia(ByVal rd As System.Drawing.Rectangle, ByVal g As System.Drawing.Graphics)
        Dim ScalaRect As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.DirectionVertical)
        Dim fo As System.Drawing.Font
        Dim r As System.Drawing.RectangleF
        fo = New System.Drawing.Font("Times new roman", rd.Width / 5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        ScalaRect.Alignment = StringAlignment.Center
        ScalaRect.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Metodo valido solo per le sabbie", fo, System.Drawing.Brushes.Red, r, ScalaRect)
        fo.Dispose()
        ScalaRect.Dispose()
    End Sub
    ''' <summary>
    ''' Same layout, with the notice that the value could not be found on the chart.
    ''' </summary>
    Private Sub DisegnaGraficoNoGrafico(ByVal rd As System.Drawing.Rectangle, ByVal g As System.Drawing.Graphics)
        Dim ScalaRect As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.DirectionVertical)
        Dim fo As System.Drawing.Font
        Dim r As System.Drawing.RectangleF
        fo = New System.Drawing.Font("Times new roman", rd.Width / 5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        ScalaRect.Alignment = StringAlignment.Center
        ScalaRect.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Valore non individuato sul grafico", fo, System.Drawing.Brushes.Red, r, ScalaRect)
        fo.Dispose()
        ScalaRect.Dispose()
    End Sub
    ''' <summary>
    ''' Same layout, with the notice restricting the method to overconsolidated sands.
    ''' </summary>
    Private Sub DisegnaGraficoNoSabbiaSovraconsolidata(ByVal rd As System.Drawing.Rectangle, ByVal g As System.Drawing.Graphics)
        Dim ScalaRect As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.DirectionVertical)
        Dim fo As System.Drawing.Font
        Dim r As System.Drawing.RectangleF
        fo = New System.Drawing.Font("Times new roman", rd.Width / 5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        ScalaRect.Alignment = StringAlignment.Center
        ScalaRect.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Metodo valido solo per le sabbie sovraconsolidate", fo, System.Drawing.Brushes.Red, r, ScalaRect)
        fo.Dispose()
        ScalaRect.Dispose()
    End Sub
    ''' <summary>
    ''' Same layout, with the notice restricting the method to sands below the water table.
    ''' </summary>
    Private Sub DisegnaGraficoNoSabbiaSottoFalda(ByVal rd As System.Drawing.Rectangle, ByVal g As System.Drawing.Graphics)
        Dim ScalaRect As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.DirectionVertical)
        Dim fo As System.Drawing.Font
        Dim r As System.Drawing.RectangleF
        fo = New System.Drawing.Font("Times new roman", rd.Width / 5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        ScalaRect.Alignment = StringAlignment.Center
        ScalaRect.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Metodo valido solo per le sabbie sotto falda", fo, System.Drawing.Brushes.Red, r, ScalaRect)
        fo.Dispose()
        ScalaRect.Dispose()
    End Sub
    ''' <summary>
    ''' Same layout, with the notice that also requires a non-zero d50.
    ''' </summary>
    Private Sub DisegnaGraficoNoSabbiaSottoFaldad50(ByVal rd As System.Drawing.Rectangle, ByVal g As System.Drawing.Graphics)
        Dim ScalaRect As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.DirectionVertical)
        Dim fo As System.Drawing.Font
        Dim r As System.Drawing.RectangleF
        fo = New System.Drawing.Font("Times new roman", rd.Width / 5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        ScalaRect.Alignment = StringAlignment.Center
        ScalaRect.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Metodo valido solo per le sabbie sotto falda e con d50 non nullo", fo, System.Drawing.Brushes.Red, r, ScalaRect)
        fo.Dispose()
        ScalaRect.Dispose()
    End Sub
    ''' <summary>
    ''' Same layout, with the notice restricting the method to clays.
    ''' </summary>
    Private Sub DisegnaGraficoNoArgilla(ByVal rd As System.Drawing.Rectangle, ByVal g As System.Drawing.Graphics)
        Dim ScalaRect As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.DirectionVertical)
        Dim fo As System.Drawing.Font
        Dim r As System.Drawing.RectangleF
        fo = New System.Drawing.Font("Times new roman", rd.Width / 5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        ScalaRect.Alignment = StringAlignment.Center
        ScalaRect.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Metodo valido solo per le argille", fo, System.Drawing.Brushes.Red, r, ScalaRect)
        fo.Dispose()
        ScalaRect.Dispose()
    End Sub
    ''' <summary>
    ''' Same layout, with the notice that the method does not apply to these lithologies.
    ''' </summary>
    Private Sub DisegnaGraficoNoLitologia(ByVal rd As System.Drawing.Rectangle, ByVal g As System.Drawing.Graphics)
        Dim ScalaRect As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.DirectionVertical)
        Dim fo As System.Drawing.Font
        Dim r As System.Drawing.RectangleF
        fo = New System.Drawing.Font("Times new roman", rd.Width / 5, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        ScalaRect.Alignment = StringAlignment.Center
        ScalaRect.LineAlignment = StringAlignment.Center
        r = New System.Drawing.RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Metodo non valido per queste litologie", fo, System.Drawing.Brushes.Red, r, ScalaRect)
        fo.Dispose()
        ScalaRect.Dispose()
    End Sub

End Module

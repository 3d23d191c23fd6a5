Partial Public Module ModuloDisegna

    ''' <summary>
    ''' Draws one result column of a chart in rd: for each result depth gs_risz(i) a bar as long
    ''' as the value, in the same row band that the depth column of the chart uses (the span from
    ''' the first to the last depth plus one gs_pascal step), with the value written on it. The
    ''' largest value spans the width; up to four ticks from TrovaTacca run along the top. A value
    ''' of 0 or less (no result at that depth) leaves its band empty.
    ''' </summary>
    Public Sub DisegnaGrafico(ByVal v() As Integer, ByVal rd As Rectangle, ByVal g As Graphics, ByVal col As Color)
        Dim d(gs_numris) As Double
        For i As Integer = 0 To gs_numris - 1
            d(i) = v(i)
        Next
        DisegnaBarre(d, d, rd, g, col, col, "{0:N0}")
    End Sub

    ''' <summary>
    ''' As DisegnaGrafico, for results with decimals.
    ''' </summary>
    Public Sub DisegnaGraficoDouble(ByVal v() As Double, ByVal rd As Rectangle, ByVal g As Graphics, ByVal col As Color)
        DisegnaBarre(v, v, rd, g, col, col, "{0:N2}")
    End Sub

    ''' <summary>
    ''' As DisegnaGrafico, for correlations that give a range: the bar runs to the maximum in
    ''' colmax with the part up to the minimum in colmin, and the text reads "min - max". The
    ''' same array passed twice draws a single value.
    ''' </summary>
    Public Sub DisegnaGraficoMinMax(ByVal vmin() As Integer, ByVal vmax() As Integer, ByVal rd As Rectangle, ByVal g As Graphics, ByVal colmin As Color, ByVal colmax As Color)
        Dim dmin(gs_numris), dmax(gs_numris) As Double
        For i As Integer = 0 To gs_numris - 1
            dmin(i) = vmin(i)
            dmax(i) = vmax(i)
        Next
        DisegnaBarre(dmin, dmax, rd, g, colmin, colmax, "{0:N0}")
    End Sub

    ''' <summary>
    ''' As DisegnaGraficoMinMax, for results with decimals.
    ''' </summary>
    Public Sub DisegnaGraficoMinMaxDouble(ByVal vmin() As Double, ByVal vmax() As Double, ByVal rd As Rectangle, ByVal g As Graphics, ByVal colmin As Color, ByVal colmax As Color)
        DisegnaBarre(vmin, vmax, rd, g, colmin, colmax, "{0:N2}")
    End Sub

    Private Sub DisegnaBarre(ByVal vmin() As Double, ByVal vmax() As Double, ByVal rd As Rectangle, ByVal g As Graphics, _
                             ByVal colmin As Color, ByVal colmax As Color, ByVal formato As String)
        Dim i As Integer
        Dim mx As Double = 0
        If gs_numris <= 0 Then Exit Sub
        For i = 0 To gs_numris - 1
            mx = Math.Max(mx, Math.Max(vmin(i), vmax(i)))
        Next
        If mx <= 0 Then Exit Sub

        ' Pixels per depth unit, as for the depth column, and per unit of the value.
        Dim scz As Single = CSng(rd.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal))
        Dim scv As Single = CSng(rd.Width / mx)

        'tacche
        Dim tacca As Single = TrovaTacca(CSng(mx))
        Dim nt As Integer = Math.Min(CInt(Math.Floor(mx / tacca)), 4)
        Dim pg As New Pen(Color.Gray, 1)
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        Dim fo As New Font("Times new roman", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        For i = 1 To nt
            Dim x As Single = rd.Left + i * tacca * scv
            g.DrawLine(pg, x, rd.Top, x, rd.Bottom)
            If rd.Right - x > rd.Width / 40.0F Then g.DrawString((i * tacca).ToString, fo, Brushes.DarkBlue, x, rd.Top + 1, sf)
        Next
        pg.Dispose()
        fo.Dispose()

        'barre
        Dim bmin As New SolidBrush(colmin)
        Dim bmax As New SolidBrush(colmax)
        Dim pb As New Pen(Color.Black, 1)
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Center
        For i = 0 To gs_numris - 1
            Dim y As Single = rd.Top + CSng((gs_risz(0) - gs_risz(i)) * scz)
            Dim h As Single
            If i <> gs_numris - 1 Then
                h = CSng((gs_risz(i) - gs_risz(i + 1)) * scz)
            Else
                h = CSng(gs_pascal * scz)
            End If
            If vmax(i) <= 0 And vmin(i) <= 0 Then Continue For
            ' The bar leaves a sixth of the band free above and below, so bands stay apart.
            Dim rb As New RectangleF(rd.Left, y + h / 6.0F, CSng(Math.Max(vmax(i), vmin(i)) * scv), h * 2.0F / 3.0F)
            g.FillRectangle(bmax, rb)
            If vmin(i) > 0 And vmin(i) < vmax(i) Then
                g.FillRectangle(bmin, rd.Left, rb.Top, CSng(vmin(i) * scv), rb.Height)
            End If
            g.DrawRectangle(pb, rb.X, rb.Y, rb.Width, rb.Height)
            Dim testo As String
            If vmin(i) = vmax(i) Then
                testo = String.Format(formato, vmax(i))
            Else
                testo = String.Format(formato, vmin(i)) & " - " & String.Format(formato, vmax(i))
            End If
            fo = New Font("Times new roman", Math.Max(6.0F, Math.Min(15.0F, h * 0.6F)), FontStyle.Regular, GraphicsUnit.Pixel)
            g.DrawString(testo, fo, Brushes.Black, New RectangleF(rd.Left + 2, y, rd.Width - 2, h), sf)
            fo.Dispose()
        Next
        bmin.Dispose()
        bmax.Dispose()
        pb.Dispose()
        sf.Dispose()
    End Sub

End Module

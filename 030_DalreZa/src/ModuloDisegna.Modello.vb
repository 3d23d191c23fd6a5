Partial Public Module ModuloDisegna

    ''' <summary>
    ''' Draws the sheet of the model forms (ModelloSPT1/2, ModelloCPT1/2, ModelloDP1/2) in
    ''' millimetres from orig: the page header, the depth scale, the stratigraphy with the hatch
    ''' and the description of each layer, and the water tables, at gs_scala mm per metre. To
    ''' their right it frames one test column per title and returns the frames: in each one the
    ''' top edge is level 0, so a reading at level z lies at Top - z * gs_scala, as the curve
    ''' routines of the forms (DisegnaGraficoqc, DisegnaGraficoNdp2, DisegnaGraficoNspt) expect.
    ''' zmin is the lowest level of the test, so the sheet reaches the lower of it and the layers.
    ''' </summary>
    Public Function DisegnaModello(ByVal g As Graphics, ByVal orig As PointF, ByVal zmin As Double, ByVal ParamArray titoli() As String) As Rectangle()
        Dim i As Integer
        Dim sc As Single = CSng(gs_scala)
        g.TranslateTransform(orig.X, orig.Y)
        ' The header sets the millimetre scale, after the shift to orig.
        DisegnaIntestazione(g)

        ' Level 0 lies 60 mm down the sheet, under the header and the column titles.
        Dim y0 As Single = 60.0F + CSng(gs_quosup(0)) * sc
        Dim zfondo As Double = Math.Floor(StratoQuotaInferiore(gs_nrostr - 1, zmin))
        Dim yfondo As Single = y0 - CSng(zfondo) * sc
        Dim pn As New Pen(Color.Black, 0.2F)
        Dim fo As New Font("Times new roman", 3, FontStyle.Regular, GraphicsUnit.World)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        'titoli delle colonne
        Dim rq As New RectangleF(0, 48, 20, 10)
        Dim rs As New RectangleF(rq.Right, rq.Top, 60, rq.Height)
        g.DrawString("Quote [m]", fo, Brushes.DarkBlue, rq, sf)
        g.DrawString("Stratigrafia", fo, Brushes.DarkBlue, rs, sf)
        g.DrawRectangle(pn, rq.X, rq.Y, rq.Width, rq.Height)
        g.DrawRectangle(pn, rs.X, rs.Y, rs.Width, rs.Height)

        'scala delle quote, un metro per tacca
        For i = 0 To CInt(gs_quosup(0) - zfondo)
            Dim y As Single = y0 - CSng(gs_quosup(0) - i) * sc
            g.DrawLine(pn, rq.Right - 2, y, rq.Right, y)
            If i Mod Math.Max(1, CInt(Math.Ceiling(5 / sc))) = 0 Then
                g.DrawString(String.Format("{0:N1}", gs_quosup(0) - i), fo, Brushes.DarkBlue, New RectangleF(0, y - 2, rq.Width - 2, 4), sf)
            End If
        Next
        g.DrawLine(pn, rq.Right, y0 - CSng(gs_quosup(0)) * sc, rq.Right, yfondo)

        'strati
        For i = 0 To gs_nrostr - 1
            Dim ys As Single = y0 - CSng(gs_quosup(i)) * sc
            Dim yi As Single = y0 - CSng(StratoQuotaInferiore(i, zfondo)) * sc
            Dim r As New RectangleF(rs.X, ys, rs.Width, yi - ys)
            If r.Height <= 0 Then Continue For
            Dim img As Image = RetinoImmagine(gs_punret(i))
            Dim tb As New TextureBrush(img)
            g.FillRectangle(tb, r)
            tb.Dispose()
            g.FillRectangle(New SolidBrush(Color.FromArgb(120, StratoColore(i))), r)
            g.DrawRectangle(pn, r.X, r.Y, r.Width, r.Height)
            g.DrawString(gs_litolo(i), fo, Brushes.Black, r, sf)
        Next

        'falde
        Dim pf As New Pen(Color.FromArgb(255, 1, 53, 226), 0.5F)
        For i = 0 To gs_numfal - 1
            Dim y As Single = y0 - CSng(gs_ysfald(i)) * sc
            If y > yfondo Then Continue For
            g.DrawLine(pf, rs.Left, y, rs.Right, y)
            g.DrawString("Falda " & String.Format("{0:N2}", gs_ysfald(i)), fo, pf.Brush, rs.Right + 1, y - 3)
        Next
        pf.Dispose()

        'colonne della prova
        Dim rr(titoli.Length - 1) As Rectangle
        Dim x As Integer = CInt(rs.Right) + 20
        For i = 0 To titoli.Length - 1
            Dim rt As New Rectangle(x, 48, 60, 10)
            g.DrawString(titoli(i), fo, Brushes.DarkBlue, New RectangleF(rt.X, rt.Y, rt.Width, rt.Height), sf)
            g.DrawRectangle(pn, rt)
            rr(i) = New Rectangle(x, CInt(y0), rt.Width, CInt(yfondo - y0))
            g.DrawRectangle(pn, rr(i))
            x += rt.Width + 5
        Next
        fo.Dispose()
        pn.Dispose()
        sf.Dispose()
        Return rr
    End Function

    ''' <summary>
    ''' Draws the SPT blow counts in rd as bars at their depths, Top - z * gs_scala, the largest
    ''' count spanning the width, with the count written beside each bar.
    ''' </summary>
    Public Sub DisegnaGraficoNspt(ByVal rd As Rectangle, ByVal g As Graphics, ByVal col As Color)
        Dim i As Integer
        Dim mx As Double = 0
        For i = 0 To gs_numspt - 1
            mx = Math.Max(mx, gs_nspt(i))
        Next
        If mx <= 0 Then Exit Sub
        Dim sx As Single = CSng(rd.Width / mx)
        Dim sc As Single = CSng(gs_scala)
        Dim br As New SolidBrush(col)
        Dim fo As New Font("Times new roman", 3, FontStyle.Regular, GraphicsUnit.World)
        For i = 0 To gs_numspt - 1
            Dim y As Single = rd.Top - CSng(gs_zspt(i)) * sc
            g.FillRectangle(br, rd.Left, y - 1, CSng(gs_nspt(i)) * sx, 2)
            g.DrawString(String.Format("{0:N0}", gs_nspt(i)), fo, Brushes.Black, rd.Left + 1, y + 1)
        Next
        br.Dispose()
        fo.Dispose()
    End Sub

End Module

' Draws a chart of tip resistance, and optionally side resistance, against level, reading every
' value from the module-level gs_ arrays and umis_ unit settings. DisegnaQcFs (three columns) and
' DisegnaQc (two columns) draw the headers and a level column of 2-unit bands. They then pass each
' graph rectangle to DisegnaGraficoQc or DisegnaGraficoFs. Those use the same vertical scale
' formula, so the curves line up with the level labels. SalvaDisegnoQcFs picks the layout from
' gs_cpt_attfs and saves it as a JPEG; SalvaDisegnoDP does the same with DisegnaDP. gs_numcpt and
' the arrays must be filled before any drawing call.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Module ModuloDisegna

    Sub DisegnaQcFs(ByVal g As Graphics, ByVal rf As Rectangle)
        ' disegna la tabella dei dati di Qc e Fs.
        Dim rt As Rectangle = New Rectangle(rf.X + 10, rf.Y + 10, (rf.Width - 20) / 6!, rf.Height / 12!)
        ' The two graph columns split the remaining width; the Fs header just takes whatever
        ' reaches the right margin, so rounding leftovers land there.
        Dim rq As Rectangle = New Rectangle(rt.Right, rt.Top, (rf.Width - 20 - rt.Width) / 2!, rt.Height)
        Dim rf_fs As Rectangle = New Rectangle(rq.Right, rt.Top, rf.Right - 10 - rq.Right, rt.Height)
        Dim rd As Rectangle = New Rectangle(rt.X, rt.Bottom, rt.Width, rf.Bottom - 10 - rt.Bottom)
        Dim rg_qc As Rectangle = New Rectangle(rq.X, rq.Bottom, rq.Width, rf.Bottom - 10 - rq.Bottom)
        Dim rg_fs As Rectangle = New Rectangle(rq.Right, rf_fs.Bottom, rf_fs.Width, rf.Bottom - 10 - rf_fs.Bottom)
        Dim sf As StringFormat = New StringFormat(StringFormatFlags.LineLimit)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        ' Header font size follows the header height, e.g. a 90 px header gives a 20 px font.
        Dim fo As Font = New Font("Times new roman", rt.Height / 4.5!, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim pn As Pen = New Pen(Color.Black, 1)
        Dim rn As RectangleF
        ' Disegna i titoli delle colonne
        rn = New RectangleF(rt.X, rt.Y, rt.Width, rt.Height)
        g.DrawString("Quote", fo, Brushes.DarkBlue, rn, sf)
        g.DrawRectangle(pn, rt)
        rn = New RectangleF(rq.X, rq.Y, rq.Width, rq.Height)
        g.DrawString("Resistenza alla punta " & umis_tens_scritta, fo, Brushes.DarkBlue, rn, sf)
        g.DrawRectangle(pn, rq)
        rn = New RectangleF(rf_fs.X, rf_fs.Y, rf_fs.Width, rf_fs.Height)
        g.DrawString("Resistenza laterale " & umis_tens_scritta, fo, Brushes.DarkBlue, rn, sf)
        g.DrawRectangle(pn, rf_fs)
        ' With no points, a red message box 200 px high replaces the body and every GDI object is
        ' disposed before the early exit.
        If gs_numcpt <= 0 Then
            rn = New RectangleF(rt.X, rt.Bottom, rf.Width - 20, 200)
            g.DrawString("Dati non inseriti", fo, Brushes.Red, rn, sf)
            g.DrawRectangle(pn, Rectangle.Round(rn))
            fo.Dispose()
            pn.Dispose()
            sf.Dispose()
            Exit Sub
        End If
        ' Only the font and pen are replaced below; sf is kept and re-aligned, so it is disposed
        ' once at the end.
        fo.Dispose()
        pn.Dispose()
        ' Calcola i valori per un centimetro disegnato
        Dim prop As Single = rd.Height / (gs_quosup(0) - gs_zcpt(0) + Math.Ceiling((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2) * 2)
        fo = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        pn = New Pen(Color.DarkBlue)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        Dim i As Integer
        ' One labelled band per 2 level units, ceil((first - last)/2) bands. In the example that
        ' is 4 bands labelled 0, -2, -4, -6. A single point gives zero bands.
        For i = 0 To Math.Ceiling((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2) - 1
            ' Each band is 2*prop tall and its top sits at rd.Top - level*prop, the same mapping
            ' the graph routines use for y.
            rn = New RectangleF(rd.Left, rd.Top - (gs_zcpt(0) - 2 * i) * prop, rd.Width, 2 * prop)
            g.DrawString(String.Format("{0:N2}", gs_zcpt(0) - 2 * i), fo, Brushes.DarkBlue, rn, sf)
            g.DrawLine(pn, rn.Left, rn.Top, rn.Right, rn.Top)
        Next
        fo.Dispose()
        pn.Dispose()
        pn = New Pen(Color.Black, 1)
        ' struttura del grafico
        g.DrawRectangle(pn, rd)
        ' Disegna i grafici
        Dim rn1 As RectangleF = New RectangleF(rd.Right, rd.Top, rg_qc.Width, rg_qc.Height)
        ' The graph areas sit right of the level column, aligned with its top. The Qc area gets a
        ' translucent diagonal gradient before the curve is drawn over it.
        Dim br As Brush = New LinearGradientBrush(rn1, Color.White, Color.FromArgb(150, 255, 145, 169), LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, rn1)
        br.Dispose()
        ' The border is drawn after the curve so the frame stays on top of the gradient and the
        ' lines.
        DisegnaGraficoQc(gs_qc, Rectangle.Round(rn1), g)
        g.DrawRectangle(pn, rn1.Left, rn1.Top, rn1.Width, rn1.Height)
        Dim rn2 As RectangleF = New RectangleF(rq.Right, rf_fs.Bottom, rg_fs.Width, rg_fs.Height)
        br = New LinearGradientBrush(rn2, Color.White, Color.FromArgb(150, 161, 222, 155), LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, rn2)
        br.Dispose()
        DisegnaGraficoFs(gs_fs, Rectangle.Round(rn2), g)
        g.DrawRectangle(pn, rn2.Left, rn2.Top, rn2.Width, rn2.Height)
        pn.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Same layout as DisegnaQcFs, but the level column takes a quarter of the width and a single
    ''' Qc column fills the rest.
    ''' </summary>
    Sub DisegnaQc(ByVal g As Graphics, ByVal rf As Rectangle)
        ' disegna la tabella dei dati di Qc.
        Dim rt As Rectangle = New Rectangle(rf.X + 10, rf.Y + 10, (rf.Width - 20) / 4!, rf.Height / 12!)
        Dim rq As Rectangle = New Rectangle(rt.Right, rt.Top, rf.Right - 10 - rt.Right, rt.Height)
        Dim rd As Rectangle = New Rectangle(rt.X, rt.Bottom, rt.Width, rf.Bottom - 10 - rt.Bottom)
        Dim rg As Rectangle = New Rectangle(rq.X, rq.Bottom, rq.Width, rf.Bottom - 10 - rq.Bottom)
        Dim sf As StringFormat = New StringFormat(StringFormatFlags.LineLimit)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        Dim fo As Font = New Font("Times new roman", rt.Height / 4.5!, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim pn As Pen = New Pen(Color.Black, 1)
        Dim rn As RectangleF
        ' Disegna i titoli delle colonne
        rn = New RectangleF(rt.X, rt.Y, rt.Width, rt.Height)
        g.DrawString("Quote", fo, Brushes.DarkBlue, rn, sf)
        g.DrawRectangle(pn, rt)
        rn = New RectangleF(rq.X, rq.Y, rq.Width, rq.Height)
        g.DrawString("Resistenza alla punta " & umis_tens_scritta, fo, Brushes.DarkBlue, rn, sf)
        g.DrawRectangle(pn, rq)
        If gs_numcpt <= 0 Then
            rn = New RectangleF(rt.X, rt.Bottom, rf.Width - 20, 200)
            g.DrawString("Dati non inseriti", fo, Brushes.Red, rn, sf)
            g.DrawRectangle(pn, Rectangle.Round(rn))
            fo.Dispose()
            pn.Dispose()
            sf.Dispose()
            Exit Sub
        End If
        fo.Dispose()
        pn.Dispose()
        ' Calcola i valori per un centimetro disegnato
        Dim prop As Single = rd.Height / (gs_quosup(0) - gs_zcpt(0) + Math.Ceiling((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2) * 2)
        fo = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        pn = New Pen(Color.DarkBlue)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        Dim i As Integer
        For i = 0 To Math.Ceiling((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2) - 1
            rn = New RectangleF(rd.Left, rd.Top - (gs_zcpt(0) - 2 * i) * prop, rd.Width, 2 * prop)
            g.DrawString(String.Format("{0:N2}", gs_zcpt(0) - 2 * i), fo, Brushes.DarkBlue, rn, sf)
            g.DrawLine(pn, rn.Left, rn.Top, rn.Right, rn.Top)
        Next
        fo.Dispose()
        pn.Dispose()
        pn = New Pen(Color.Black, 1)
        ' struttura del grafico
        g.DrawRectangle(pn, rd)
        ' Disegna il grafico
        Dim rn1 As RectangleF = New RectangleF(rd.Right, rd.Top, rg.Width, rg.Height)
        Dim br As Brush = New LinearGradientBrush(rn1, Color.White, Color.OrangeRed, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, rn1)
        br.Dispose()
        DisegnaGraficoQc(gs_qc, Rectangle.Round(rn1), g)
        g.DrawRectangle(pn, rn1.Left, rn1.Top, rn1.Width, rn1.Height)
        pn.Dispose()
        sf.Dispose()
    End Sub
    Private Sub DisegnaGraficoQc(ByVal qc() As Double, ByVal rd As Rectangle, ByVal g As Graphics)
        ' disegna il grafico alla scala specificata alle posizioni restituite
        Dim pf As PointF
        ' The horizontal scale is taken from gs_qc, in the units given by umis_tens_moltMPa, while
        ' the curve below uses the qc argument; both callers here pass gs_qc.
        Dim rx As Double = gs_qc(0) * umis_tens_moltMPa
        Dim i As Integer
        For i = 1 To gs_numcpt - 1
            If gs_qc(i) * umis_tens_moltMPa > rx Then rx = gs_qc(i) * umis_tens_moltMPa
        Next
        ' If no value is positive, nothing is drawn, which also avoids a zero or negative scale.
        If rx <= 0 Then Exit Sub
        ' The largest value maps exactly to the right edge of rd.
        Dim propx As Single = rd.Width / rx
        Dim propy As Single = rd.Height / (gs_quosup(0) - gs_zcpt(0) + Math.Ceiling((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2) * 2)
        Dim tx As Single, x1 As Integer
        ' TrovaTacca gives the tick spacing. At most 4 gridlines are drawn, at multiples of that
        ' spacing that do not pass rx.
        tx = TrovaTacca(rx)
        x1 = Math.Floor(rx / tx)
        x1 = Math.Min(x1, 4)
        Dim pn As Pen
        pn = New Pen(Color.Black, 1)
        Dim sf As StringFormat = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        Dim fo As Font
        ' Label height is tied to the graph height: a 600 px tall area gives 2 mm text.
        fo = New Font("Times new roman", rd.Height * 1 / 300, FontStyle.Regular, GraphicsUnit.Millimeter)
        For i = 1 To x1
            ' Gridlines start an eighth of the width below the top, leaving room for the tick
            ' labels placed at a sixty-fourth of the width.
            g.DrawLine(pn, rd.Left + i * tx * propx, rd.Top + rd.Width / 8!, rd.Left + i * tx * propx, rd.Bottom)
            pf = New PointF(rd.Left + i * tx * propx, rd.Top + rd.Width * 1 / 64)
            ' A label is skipped when its tick is within 1/40 of the width of the right edge, e.g.
            ' 10 px on a 400 px graph, so centred text does not spill out.
            If rd.Right - pf.X > rd.Width * 1 / 40 Then
                g.DrawString((i * tx).ToString, fo, Brushes.DarkBlue, pf, sf)
            End If
        Next
        fo.Dispose()
        sf.Dispose()
        pn.Dispose()
        pn = New Pen(Color.Black, 2)
        ' Consecutive points are joined by 2 px segments using the same y mapping as the level
        ' bands; fewer than two points draws no curve.
        For i = 0 To gs_numcpt - 2
            g.DrawLine(pn, rd.Left + CSng(qc(i) * umis_tens_moltMPa) * propx, rd.Top - CSng(gs_zcpt(i)) * propy, rd.Left + CSng(qc(i + 1) * umis_tens_moltMPa) * propx, rd.Top - CSng(gs_zcpt(i + 1)) * propy)
        Next
        pn.Dispose()
    End Sub

    Private Sub DisegnaGraficoFs(ByVal fs() As Double, ByVal rd As Rectangle, ByVal g As Graphics)
        ' disegna il grafico alla scala specificata alle posizioni restituite
        Dim pf As PointF
        ' Mirrors DisegnaGraficoQc exactly, but the scale is taken from gs_fs and the curve from
        ' the fs argument.
        Dim rx As Double = gs_fs(0) * umis_tens_moltMPa
        Dim i As Integer
        For i = 1 To gs_numcpt - 1
            If gs_fs(i) * umis_tens_moltMPa > rx Then rx = gs_fs(i) * umis_tens_moltMPa
        Next
        If rx <= 0 Then Exit Sub
        Dim propx As Single = rd.Width / rx
        Dim propy As Single = rd.Height / (gs_quosup(0) - gs_zcpt(0) + Math.Ceiling((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2) * 2)
        Dim tx As Single, x1 As Integer
        tx = TrovaTacca(rx)
        x1 = Math.Floor(rx / tx)
        x1 = Math.Min(x1, 4)
        Dim pn As Pen
        pn = New Pen(Color.Black, 1)
        Dim sf As StringFormat = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        Dim fo As Font
        fo = New Font("Times new roman", rd.Height * 1 / 300, FontStyle.Regular, GraphicsUnit.Millimeter)
        For i = 1 To x1
            g.DrawLine(pn, rd.Left + i * tx * propx, rd.Top + rd.Width / 8!, rd.Left + i * tx * propx, rd.Bottom)
            pf = New PointF(rd.Left + i * tx * propx, rd.Top + rd.Width * 1 / 64)
            If rd.Right - pf.X > rd.Width * 1 / 40 Then
                g.DrawString((i * tx).ToString, fo, Brushes.DarkBlue, pf, sf)
            End If
        Next
        fo.Dispose()
        sf.Dispose()
        pn.Dispose()
        pn = New Pen(Color.Black, 2)
        For i = 0 To gs_numcpt - 2
            g.DrawLine(pn, rd.Left + CSng(fs(i) * umis_tens_moltMPa) * propx, rd.Top - CSng(gs_zcpt(i)) * propy, rd.Left + CSng(fs(i + 1) * umis_tens_moltMPa) * propx, rd.Top - CSng(gs_zcpt(i + 1)) * propy)
        Next
        pn.Dispose()
    End Sub

    Public Sub SalvaDisegnoQcFs(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        ' The bitmap is lar by alt pixels and the chart fills it entirely, so the 10 px margins
        ' come from the drawing routines.
        Dim bm As Bitmap = New Bitmap(lar, alt)
        Dim g1 As Graphics = Graphics.FromImage(bm)
        Try
            g1.Clear(Color.White)
            ' gs_cpt_attfs decides whether the side-resistance column is included.
            If gs_cpt_attfs Then
                DisegnaQcFs(g1, New Rectangle(0, 0, lar, alt))
            Else
                DisegnaQc(g1, New Rectangle(0, 0, lar, alt))
            End If
            ' The Try/Finally releases the Graphics and Bitmap even if drawing or Save throws.
            bm.Save(nf, ImageFormat.Jpeg)
        Finally
            g1.Dispose()
            bm.Dispose()
        End Try
    End Sub

    Public Sub SalvaDisegnoDP(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bm As Bitmap = New Bitmap(lar, alt)
        Dim g1 As Graphics = Graphics.FromImage(bm)
        ' White fill first because a new Bitmap starts transparent and JPEG has no alpha. The
        ' Graphics is disposed before Save, and neither object is released if an earlier step
        ' throws.
        g1.Clear(Color.White)
        DisegnaDP(g1, New Rectangle(0, 0, lar, alt))
        g1.Dispose()
        bm.Save(nf, ImageFormat.Jpeg)
        bm.Dispose()
    End Sub

End Module

''' <summary>
''' Shows a scrollable, printable sheet with the stratigraphic model and the test readings qc and,
''' when present, fs, plotted against depth at a vertical scale picked from a menu. Every output
''' path goes through Disegna with an origin in millimetres. Painting passes the scroll offset,
''' printing passes the page margins, and the clipboard copy and JPG save draw onto a bitmap from
''' origin zero. The shared value gs_scala gives drawing millimetres per unit of depth. Each scale
''' handler sets it, then ImpostaScala resizes the scroll area before the repaint, so the bitmap and
''' scroll sizes always match the current scale.
''' </summary>
Public Class ModelloCPT2

    Private Sub ModelloCPT2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ImpostaScala()

    End Sub

    Private Sub foglio_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint

        Dim p As Point
        Dim pos As PointF

        ' AutoScrollPosition is zero or negative pixels; times 25.4 over dpi turns it into
        ' millimetres, e.g. -192 px at 96 dpi gives -50.8 mm, so the drawing shifts up with the
        ' scroll.
        p = foglio.AutoScrollPosition
        pos = New PointF(p.X, p.Y)
        pos.X = 25.4 * pos.X / e.Graphics.DpiX
        pos.Y = 25.4 * pos.Y / e.Graphics.DpiY

        Disegna(e.Graphics, pos)

        ' gs_scala is 1000 divided by the ratio denominator (1000/20 = 50, 1000/150 = 40/6); the
        ' exact comparisons match because the menu handlers assign the same expressions, and any
        ' other value leaves the label as it was.
        If gs_scala = 50.0 Then
            txt_scala.Text = "Scala 1 : 20"
        ElseIf gs_scala = 20.0 Then
            txt_scala.Text = "Scala 1 : 50"
        ElseIf gs_scala = 10.0 Then
            txt_scala.Text = "Scala 1 : 100"
        ElseIf gs_scala = 5.0 Then
            txt_scala.Text = "Scala 1 : 200"
        ElseIf gs_scala = 40.0 / 6.0 Then
            txt_scala.Text = "Scala 1 : 150"
        ElseIf gs_scala = 80.0 / 6.0 Then
            txt_scala.Text = "Scala 1 : 75"
        End If

    End Sub

    Private Sub foglio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    Private Sub ImpostaScala()
        Dim gdi As Graphics
        Dim d, f As Double
        Dim prh As Double

        ' Deepest level to show: the smaller of the last reading's depth and the first stratum top
        ' less the total strata thickness.
        prh = Math.Min(gs_zcpt(gs_numcpt - 1), gs_quosup(0) - StratiAltezzaTotale())
        ' Sheet height in mm: an 80 mm margin plus the span from the first stratum top to the
        ' floored lower elevation of the last stratum, times gs_scala; e.g. a span of 12 at scale
        ' 10 gives 80 + 120 = 200 mm.
        f = 80 + (gs_quosup(0) - Math.Floor(StratoQuotaInferiore(gs_nrostr - 1, prh))) * gs_scala
        gdi = Me.CreateGraphics
        d = 1000.0
        ' Millimetres to pixels at the vertical dpi, e.g. 200 mm at 96 dpi is about 756 px; the
        ' width stays fixed at 1000 px.
        f = gdi.DpiY * f / 25.4
        gdi.Dispose()

        foglio.AutoScrollMinSize = New Size(d, f)

    End Sub

    ''' <summary>
    ''' Draws qc as a polyline inside rd, from 0 at rd.Left to the largest reading at rd.Right, with
    ''' each depth placed at rd.Top minus depth times gs_scala, then adds up to 4 labelled vertical
    ''' gridlines.
    ''' </summary>
    Private Sub DisegnaGraficoqc(ByVal qc() As Double, ByVal rd As Rectangle, ByVal g As Graphics)
        Dim i, cont As Integer
        Dim k As Single
        Dim kp As Single
        Dim p As Pen
        Dim pv As PointF
        Dim qcmax As Double
        Dim tacca As Single
        Const dimnum As Integer = 1
        Dim ct As Integer
        Dim font As Drawing.Font
        Dim sf As StringFormat

        ' The maximum is taken over the readings converted by umis_tens_moltMPa; a non-positive
        ' maximum stops before kp could divide by zero or flip the axis.
        qcmax = gs_qc(0) * umis_tens_moltMPa
        For i = 1 To gs_numcpt - 1
            If gs_qc(i) * umis_tens_moltMPa > qcmax Then qcmax = gs_qc(i) * umis_tens_moltMPa
        Next
        If qcmax <= 0 Then Exit Sub

        kp = rd.Width / qcmax
        k = gs_scala

        p = New Pen(Color.FromArgb(255, 148, 21, 232), 0.5F)

        ' Joins each reading to the next, so fewer than two readings draw no line.
        For i = 0 To gs_numcpt - 2
            g.DrawLine(p, rd.Left + CSng(qc(i) * umis_tens_moltMPa) * kp, rd.Top - CSng(gs_zcpt(i)) * k, rd.Left + CSng(qc(i + 1) * umis_tens_moltMPa) * kp, rd.Top - CSng(gs_zcpt(i + 1)) * k)
        Next

        p.Dispose()

        ' TrovaTacca gives the gridline step; e.g. qcmax 12.5 with step 5 gives ct = 2, so lines
        ' fall at 5 and 10.
        tacca = TrovaTacca(qcmax)
        ct = Math.Floor(qcmax / tacca)
        ct = Math.Min(ct, 4)

        p = New Pen(Color.Black, 0.1)

        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        ' The size is in world units, a ninth of the column width, so labels scale with the
        ' column.
        font = New Font("Times new roman", rd.Width * dimnum / 9, FontStyle.Regular, GraphicsUnit.World)
        For cont = 1 To ct
            g.DrawLine(p, rd.Left + cont * tacca * kp, rd.Top + rd.Width / 8.0F, rd.Left + cont * tacca * kp, rd.Bottom)
            pv = New PointF(rd.Left + cont * tacca * kp, rd.Top + rd.Width * dimnum / 64)
            ' A label is skipped when its centre lies within a fortieth of the width of rd.Right,
            ' so it does not run past the column edge.
            If rd.Right - pv.X > rd.Width * dimnum / 40 Then g.DrawString((cont * tacca).ToString, font, Brushes.DarkBlue, pv, sf)
        Next
        p.Dispose()
        font.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Same layout and scaling as DisegnaGraficoqc, applied to fs, with up to 10 gridlines instead
    ''' of 4.
    ''' </summary>
    Private Sub DisegnaGraficofs(ByVal fs() As Double, ByVal rd As Rectangle, ByVal g As Graphics)
        Dim i, cont As Integer
        Dim k As Single
        Dim kp As Single
        Dim p As Pen
        Dim pv As PointF
        Dim fsmax As Double
        Dim tacca As Single
        Const dimnum As Integer = 1
        Dim ct As Integer
        Dim font As Drawing.Font
        Dim sf As StringFormat

        fsmax = gs_fs(0) * umis_tens_moltMPa
        For i = 1 To gs_numcpt - 1
            If gs_fs(i) * umis_tens_moltMPa > fsmax Then fsmax = gs_fs(i) * umis_tens_moltMPa
        Next
        If fsmax <= 0 Then Exit Sub

        kp = rd.Width / fsmax
        k = gs_scala

        p = New Pen(Color.FromArgb(255, 240, 21, 240), 0.5F)

        For i = 0 To gs_numcpt - 2
            g.DrawLine(p, rd.Left + CSng(fs(i) * umis_tens_moltMPa) * kp, rd.Top - CSng(gs_zcpt(i)) * k, rd.Left + CSng(fs(i + 1) * umis_tens_moltMPa) * kp, rd.Top - CSng(gs_zcpt(i + 1)) * k)
        Next

        p.Dispose()

        tacca = TrovaTacca(fsmax)
        ct = Math.Floor(fsmax / tacca)
        ct = Math.Min(ct, 10)

        p = New Pen(Color.Black, 0.1)

        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        font = New Font("Times new roman", rd.Width * dimnum / 9, FontStyle.Regular, GraphicsUnit.World)
        For cont = 1 To ct
            g.DrawLine(p, rd.Left + cont * tacca * kp, rd.Top + rd.Width / 8.0F, rd.Left + cont * tacca * kp, rd.Bottom)
            pv = New PointF(rd.Left + cont * tacca * kp, rd.Top + rd.Width * dimnum / 64)
            If rd.Right - pv.X > rd.Width * dimnum / 40 Then g.DrawString((cont * tacca).ToString, font, Brushes.DarkBlue, pv, sf)
        Next
        p.Dispose()
        font.Dispose()
        sf.Dispose()

    End Sub

    Private Sub tsb_copia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_copia.Click

        CopiaInAppunti()

    End Sub

    Private Sub tsb_salva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_salva.Click

        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then SalvaDisegno(SaveFileDialog1.FileName)

    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        Me.PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoCPT"
        If PrintDialog1.ShowDialog() = DialogResult.OK Then PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' Renders the whole sheet, not just the visible part, onto a white bitmap the size of the
    ''' scroll area; the True argument keeps the data on the clipboard after the application exits.
    ''' </summary>
    Private Sub CopiaInAppunti()
        Dim bmp As Bitmap
        Dim gdi As Graphics
        Dim d As System.Windows.Forms.DataObject

        bmp = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        gdi = Graphics.FromImage(bmp)
        gdi.Clear(Color.White)

        Disegna(gdi, New PointF(0.0F, 0.0F))

        gdi.Dispose()

        d = New System.Windows.Forms.DataObject
        d.SetData(bmp.GetType, bmp)

        System.Windows.Forms.Clipboard.SetDataObject(d, True)
    End Sub

    ''' <summary>
    ''' Same full-sheet rendering as CopiaInAppunti, written as JPEG to the path nf whatever
    ''' extension it has.
    ''' </summary>
    Private Sub SalvaDisegno(ByVal nf As String)

        Dim bmp As Bitmap
        Dim gdi As Graphics

        ' This image has the full scroll size, like the clipboard copy.
        bmp = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        gdi = Graphics.FromImage(bmp)
        gdi.Clear(Color.White)

        Disegna(gdi, New PointF(0.0F, 0.0F))

        gdi.Dispose()
        bmp.Save(nf, Drawing.Imaging.ImageFormat.Jpeg)
        bmp.Dispose()

    End Sub

    ''' <summary>
    ''' Each scale handler keeps the same order: set gs_scala, recompute the scroll size for it,
    ''' then repaint the sheet.
    ''' </summary>
    Private Sub tsm_20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_20.Click
        gs_scala = 50.0
        ImpostaScala()
        foglio.Invalidate()
    End Sub
    Private Sub tsm_50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_50.Click
        gs_scala = 20.0
        ImpostaScala()
        foglio.Invalidate()
    End Sub
    Private Sub tsm_75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_75.Click
        gs_scala = 80.0 / 6.0
        ImpostaScala()
        foglio.Invalidate()
    End Sub
    Private Sub tsm_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_100.Click
        gs_scala = 10.0
        ImpostaScala()
        foglio.Invalidate()
    End Sub
    Private Sub tsm_150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_150.Click
        gs_scala = 40.0 / 6.0
        ImpostaScala()
        foglio.Invalidate()
    End Sub
    Private Sub tsm_200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_200.Click
        gs_scala = 5.0
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics
        Dim rct As Rectangle

        g = e.Graphics
        rct = e.MarginBounds

        ' MarginBounds is in hundredths of an inch and 0.254 turns that into millimetres, e.g. a
        ' margin of 100 gives 25.4 mm, so the sheet starts at the page margins.
        Disegna(e.Graphics, New PointF(rct.X * 0.254F, rct.Y * 0.254F))
    End Sub

    ''' <summary>
    ''' Draws the sheet from orig [mm]: stratigraphy, water tables and the test readings, qc and,
    ''' when the test has it (gs_cpt_attfs), fs.
    ''' </summary>
    Private Sub Disegna(ByVal g As Graphics, ByVal orig As PointF)
        Dim rd() As Rectangle
        ' With fs, DisegnaModello gets two column titles and its rd(1) holds the fs column; qc
        ' always uses rd(0), and the depth passed is the last reading's.
        If gs_cpt_attfs Then
            rd = DisegnaModello(g, orig, gs_zcpt(gs_numcpt - 1), "qc " & umis_tens_scritta, "fs " & umis_tens_scritta)
            DisegnaGraficofs(gs_fs, rd(1), g)
        Else
            rd = DisegnaModello(g, orig, gs_zcpt(gs_numcpt - 1), "qc " & umis_tens_scritta)
        End If
        DisegnaGraficoqc(gs_qc, rd(0), g)
    End Sub

End Class

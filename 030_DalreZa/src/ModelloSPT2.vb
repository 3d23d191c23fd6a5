''' <summary>
''' Shows the SPT graph on a scrollable panel and lets the user change its scale, copy it, save it
''' as JPEG or print it. Every output ends in Disegna, which draws in millimetres from a given
''' origin. Painting passes the scroll offset converted to mm, printing passes the page margins
''' converted to mm, and copy and save pass zero on a white bitmap. The scale menu items set the
''' shared gs_scala, then call ImpostaScala to resize the scroll area before invalidating the panel.
''' Copy and save size their bitmaps from that scroll area.
''' </summary>
Public Class ModelloSPT2

    Private Sub ModelloSPT2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sizes the scroll area before the first paint, using whatever gs_scala already holds.
        ImpostaScala()

    End Sub

    Private Sub foglio_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        Dim scrPos As Point
        Dim scrOrig As PointF
        ' AutoScrollPosition is zero or negative once scrolled, so the origin moves up and left
        ' and the drawing scrolls with the bars.
        scrPos = foglio.AutoScrollPosition
        scrOrig = New PointF(scrPos.X, scrPos.Y)
        ' Pixels to millimetres: at 96 dpi, a scroll of -96 px gives an origin of -25.4 mm.
        scrOrig.X = 25.4 * scrOrig.X / e.Graphics.DpiX
        scrOrig.Y = 25.4 * scrOrig.Y / e.Graphics.DpiY
        Disegna(e.Graphics, scrOrig)
        ' These exact Double comparisons match only because each test uses the same expression as
        ' its menu handler. If gs_scala holds any other value, the label keeps its previous text.
        If gs_scala = 20 / 0.4 Then
            txt_scala.Text = "Scala 1 : 20"
        ElseIf gs_scala = 20 / 0.4 / 2.5 Then
            txt_scala.Text = "Scala 1 : 50"
        ElseIf gs_scala = 20 / 0.4 / 5 Then
            txt_scala.Text = "Scala 1 : 100"
        ElseIf gs_scala = 20 / 0.4 / 10 Then
            txt_scala.Text = "Scala 1 : 200"
        ElseIf gs_scala = 20 / 0.4 / 5 * 2 / 3 Then
            txt_scala.Text = "Scala 1 : 150"
        ElseIf gs_scala = 20 / 0.4 / 5 * 4 / 3 Then
            txt_scala.Text = "Scala 1 : 75"
        End If

    End Sub

    Private Sub foglio_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()

    End Sub
    Private Sub ImpostaScala()
        Dim imgAltezza, imgLarghezza, qmx As Double
        ' Takes the lower of two quotas: the last SPT depth minus gs_pascal, and the top quota
        ' minus the total strata height.
        qmx = Math.Min(gs_zspt(gs_numspt - 1) - gs_pascal, gs_quosup(0) - StratiAltezzaTotale) ' last SPT

        ' Height in mm is an 80 mm margin plus the span from the top quota down to the floored
        ' bottom of the last stratum, times gs_scala. At 1:100 (gs_scala 10), a span of 15 gives
        ' 80 + 150 = 230 mm.
        imgAltezza = 80 + (gs_quosup(0) - Math.Floor(StratoQuotaInferiore(gs_nrostr - 1, qmx))) * gs_scala
        Dim grafWin As System.Drawing.Graphics
        grafWin = Me.CreateGraphics
        ' The width is used directly as 1000 pixels. Only the height is converted from mm.
        imgLarghezza = 1000
        ' At 96 dpi, 230 mm becomes 230 * 96 / 25.4, about 869 pixels.
        imgAltezza = grafWin.DpiY * imgAltezza / 25.4
        grafWin.Dispose()
        foglio.AutoScrollMinSize = New Size(imgLarghezza, imgAltezza)

    End Sub
    Private Sub tsm_20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_20.Click
        gs_scala = 20 / 0.4
        ImpostaScala()
        foglio.Invalidate()

    End Sub

    Private Sub tsm_50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_50.Click
        gs_scala = 20 / 0.4 / 2.5
        ImpostaScala()
        foglio.Invalidate()

    End Sub

    Private Sub tsm_75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_75.Click
        gs_scala = 20 / 0.4 / 5 * 4 / 3
        ImpostaScala()
        foglio.Invalidate()

    End Sub

    Private Sub tsm_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_100.Click
        gs_scala = 20 / 0.4 / 5
        ImpostaScala()
        foglio.Invalidate()

    End Sub

    Private Sub tsm_150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_150.Click
        gs_scala = 20 / 0.4 / 5 * 2 / 3
        ImpostaScala()
        foglio.Invalidate()

    End Sub

    Private Sub tsm_200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_200.Click
        gs_scala = 20 / 0.4 / 10
        ImpostaScala()
        foglio.Invalidate()

    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()

    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            SalvaDisegno(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoSPT"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim btmArea As Rectangle
        btmArea = e.MarginBounds
        ' MarginBounds is in hundredths of an inch, so multiplying by 0.254 gives mm. A margin of
        ' 100 becomes 25.4 mm.
        Disegna(e.Graphics, New PointF(btmArea.X * 0.254F, btmArea.Y * 0.254F))

    End Sub

    Private Sub CopiaInAppunti()
        Dim btmSourceArea As Size = foglio.AutoScrollMinSize
        ' The bitmap uses the full scroll size and a zero origin, so the whole drawing is
        ' captured, not only the visible part.
        Dim btmImmagine As Bitmap = New Bitmap(btmSourceArea.Width, foglio.AutoScrollMinSize.Height)
        Dim grf As Graphics = Graphics.FromImage(btmImmagine)
        grf.Clear(Color.White) 'Does not have the default control color as background

        Disegna(grf, New PointF(0, 0))
        grf.Dispose()
        Dim dataObj As New DataObject
        dataObj.SetData(btmImmagine.GetType(), btmImmagine)
        ' Passing True keeps the image on the clipboard after the application exits.
        Clipboard.SetDataObject(dataObj, True)

    End Sub
    Private Sub SalvaDisegno(ByVal nf As String)
        Dim btmSourceArea As New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim grf As Graphics = Graphics.FromImage(btmSourceArea)
        grf.Clear(Color.White) 'Does not have the default control color as background

        Disegna(grf, New PointF(0, 0))
        grf.Dispose()

        ' Always written as JPEG, even when the user picks another extension under the all-files
        ' filter.
        btmSourceArea.Save(nf, Imaging.ImageFormat.Jpeg)
        btmSourceArea.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the sheet from orig [mm]: stratigraphy, water tables and the blow counts of the test.
    ''' </summary>
    Private Sub Disegna(ByVal g As Graphics, ByVal orig As PointF)
        ' Only the first rectangle returned is used, as the area where the Nspt graph is drawn.
        Dim rd() As Rectangle = DisegnaModello(g, orig, gs_zspt(gs_numspt - 1) - gs_pascal, "Nspt")
        DisegnaGraficoNspt(rd(0), g, Color.FromArgb(255, 148, 21, 232))
    End Sub

End Class

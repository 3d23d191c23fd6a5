''' <summary>
''' Displays a sheet with the stratigraphy, water tables and the test's Ndp blow counts on the
''' scrollable panel foglio, and lets the user copy it to the clipboard, save it as a JPEG, print it
''' or change its scale. Every output (screen, clipboard, file and printer) is drawn by Disegna,
''' which takes an origin in millimetres. The scale is kept in the shared gs_scala. Each scale menu
''' item sets gs_scala, calls ImpostaScala to resize the scroll area, and only then invalidates
''' foglio, so the repaint uses the new size.
''' </summary>
Public Class ModelloDP2
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "


    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me,96)
    End Sub


#End Region

    Private Sub ModelloDP2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sizes the scroll area before the first paint. The arrays gs_zdp and gs_quosup and the
        ' counts gs_numdp and gs_nrostr must already be filled, or the index -1 fails.
        ImpostaScala()
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        Dim p As Point
        Dim p0 As PointF

        p = foglio.AutoScrollPosition
        p0.X = p.X
        p0.Y = p.Y
        ' AutoScrollPosition is negative after scrolling, so converting it from pixels to mm (25.4
        ' mm per inch) moves the origin up and left. The 19 mm and 10 mm offsets are the on-screen
        ' margin.
        p0.X = 19 + 25.4 * p0.X / e.Graphics.DpiX
        p0.Y = 10 + 25.4 * p0.Y / e.Graphics.DpiY
        Disegna(e.Graphics, p0)
        ' The label is always 1000 / gs_scala; for example, 200/15 gives 1:75. Any other value
        ' leaves the previous text unchanged.
        If gs_scala = 50 Then
            txt_scala.Text = "Scala 1 : 20"
        ElseIf gs_scala = 20 Then
            txt_scala.Text = "Scala 1 : 50"
        ElseIf gs_scala = 10 Then
            txt_scala.Text = "Scala 1 : 100"
        ElseIf gs_scala = 5 Then
            txt_scala.Text = "Scala 1 : 200"
        ElseIf gs_scala = 200 / 30.0# Then
            txt_scala.Text = "Scala 1 : 150"
        ElseIf gs_scala = 200 / 15.0# Then
            txt_scala.Text = "Scala 1 : 75"
        End If
    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    Private Sub ImpostaScala()
        Dim g As Graphics
        Dim Hfoglio As Double
        Dim Lfoglio As Double
        Dim qp As Double

        ' qp is the shallower of two depths: the last test depth, and the top level minus the
        ' total layer thickness.
        qp = Math.Min(gs_zdp(gs_numdp - 1), gs_quosup(0) - StratiAltezzaTotale())
        ' Sheet height in mm is an 80 mm allowance plus the depth range times gs_scala. For
        ' example, a 12.3 m range at 1:20 gives 80 + 12.3·50 = 695 mm.
        Hfoglio = 80 + (gs_quosup(0) - Math.Floor(StratoQuotaInferiore(gs_nrostr - 1, qp))) * gs_scala
        g = Me.CreateGraphics
        ' The width is a fixed 1000 pixels and is not converted from millimetres.
        Lfoglio = 1000.0#
        ' Converts mm to pixels using the screen's vertical DPI.
        Hfoglio = g.DpiY * Hfoglio / 25.4
        g.Dispose()
        foglio.AutoScrollMinSize = New Size(Lfoglio, Hfoglio)
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            salvadisegno(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - ModelloDP"
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub
    Private Sub CopiaInAppunti()
        Dim bm As Bitmap
        Dim doB As DataObject
        Dim w As Graphics

        'copia sugli appunti
        bm = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        w = Graphics.FromImage(bm)
        w.Clear(Color.White)
        Disegna(w, New PointF(0, 0))
        w.Dispose()
        doB = New DataObject
        doB.SetData(bm.GetType, bm)
        ' Passing True keeps the image on the clipboard after the application closes.
        Clipboard.SetDataObject(doB, True)
    End Sub
    Private Sub SalvaDisegno(ByVal nf As String)
        Dim bmSalva As Bitmap
        Dim h As Graphics

        ' Sized to the scroll area, like the clipboard copy.
        bmSalva = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        h = Graphics.FromImage(bmSalva)
        Try
            h.Clear(Color.White)
            Disegna(h, New PointF(0, 0))
            bmSalva.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            h.Dispose()
            bmSalva.Dispose()
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics
        Dim T As Rectangle

        g = e.Graphics
        T = e.MarginBounds
        ' MarginBounds is in hundredths of an inch, so 100 units become 25.4 mm. Only one page is
        ' printed because HasMorePages is never set.
        Disegna(e.Graphics, New PointF(T.X * 25.4F / 100.0F, T.Y * 25.4F / 100.0F))
    End Sub

    Private Sub tsm_20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_20.Click
        gs_scala = 50
        ' The scroll area must be recomputed before the invalidate so the repaint and any later
        ' copy or save use the new height.
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_50.Click
        gs_scala = 20
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_100.Click
        gs_scala = 10
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_200.Click
        gs_scala = 5
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_75.Click
        gs_scala = 200.0# / 15.0#
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_150.Click
        gs_scala = 200.0# / 30.0#
        ImpostaScala()
        foglio.Invalidate()
    End Sub
    ''' <summary>
    ''' Draws the sheet from orig [mm]: stratigraphy, water tables and the blow counts Ndp of the
    ''' test.
    ''' </summary>
    Private Sub Disegna(ByVal g As Graphics, ByVal orig As PointF)
        ' DisegnaModello is given the last test depth and the label "Ndp"; the first rectangle it
        ' returns is the area where DisegnaGraficoNdp2 draws the blow counts.
        Dim rd() As Rectangle = DisegnaModello(g, orig, gs_zdp(gs_numdp - 1), "Ndp")
        DisegnaGraficoNdp2(gs_ndp, rd(0), g, Color.FromArgb(255, 0, 168, 168))
    End Sub

End Class

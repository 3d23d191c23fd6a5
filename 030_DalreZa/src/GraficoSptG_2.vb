''' <summary>
''' Shows a chart drawn by ModuloDisegna.DisegnaSptG on the scrollable panel foglio, with the window
''' title chosen by the test type in gs_punpro. The same drawing routine serves every output: screen
''' painting, a clipboard bitmap and printed pages, each passing its own target rectangle. Saving to
''' file goes to ModuloDisegna.SalvaDisegnoSptG. The 700x1000 virtual size set at load is reused as
''' the image size for copying and saving.
''' </summary>
Public Class GraficoSptG_2

    Private Sub GraficoSptG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Grafico G prova S.P.T."
        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Grafico G prova D.P."
        End If
        ' Sets the scroll range and also the pixel size of copied and saved images, so changing it
        ' changes both.
        foglio.AutoScrollMinSize = New Size(700, 1000)
    End Sub

    Private Sub foglio_Paint1(sender As Object, e As PaintEventArgs) Handles foglio.Paint
        Dim rettangolo As Rectangle
        ' AutoScrollPosition is negative once scrolled: 200 px down gives origin (0,-200), so the
        ' chart shifts up with the scrollbar.
        rettangolo = New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        ModuloDisegna.DisegnaSptG(e.Graphics, rettangolo)
    End Sub

    Private Sub foglio_Resize1(sender As Object, e As EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    Private Sub tsb_copia_Click(sender As Object, e As EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(sender As Object, e As EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Passes the full virtual size, not the visible area, so the file holds the whole
            ' chart.
            ModuloDisegna.SalvaDisegnoSptG(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If
    End Sub

    Private Sub tsb_proppag_Click(sender As Object, e As EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(sender As Object, e As EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoG"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()

        Dim immagine_bmp As Bitmap 'immagine raster del grafico
        Dim contenitore As Windows.Forms.DataObject
        Dim usingChart As Graphics

        With foglio.AutoScrollMinSize
            immagine_bmp = New Bitmap(.Width, foglio.AutoScrollMinSize.Height)
        End With

        usingChart = Graphics.FromImage(immagine_bmp)
        ' A new bitmap starts transparent, so it is filled white first.
        usingChart.Clear(Color.White)

        'disegno nel recipiente immagine
        With usingChart
            ' Draws at (0,0) whatever the scroll position, capturing the entire chart.
            ModuloDisegna.DisegnaSptG(usingChart, New Rectangle(0, 0, immagine_bmp.Width, immagine_bmp.Height))
            ' Only the drawing surface is released; the bitmap stays usable for the clipboard.
            usingChart.Dispose()

            'mando l'immagine nella clipboard di Windows
            contenitore = New Windows.Forms.DataObject
            contenitore.SetData(immagine_bmp.GetType, immagine_bmp)
            ' True keeps the image on the clipboard after the application exits.
            Windows.Forms.Clipboard.SetDataObject(contenitore, True)
        End With
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        Dim rettangolo As Rectangle
        ' Printing draws into the page's margin rectangle instead of the 700x1000 sheet;
        ' HasMorePages stays false, so one page is printed.
        rettangolo = e.MarginBounds
        ModuloDisegna.DisegnaSptG(e.Graphics, rettangolo)
    End Sub

    ''' <summary>
    ''' Controls exist only after InitializeComponent, so the ScalaFontDpi call with 96 must follow
    ''' it.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub
End Class

''' <summary>
''' Displays the liquefaction-potential chart drawn by ModuloDisegna.DisegnaSptLiq on the scrollable
''' panel foglio, titled by whether gs_punpro is an SPT or DP test. Painting, clipboard copy and
''' printing all call that one routine with different surfaces and rectangles, so one drawing covers
''' screen and exports. Saving is handed to ModuloDisegna.SalvaDisegnoSptLiq. The virtual size fixed
''' at load is the reference size for both the copied and the saved image.
''' </summary>
Public Class GraficoSptLiq

    Private Sub GraficoSptLiq_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Grafico Potenziale di Liq. prova S.P.T."
        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Grafico Potenziale di Liq. prova D.P."
        End If
        ' This 700x1000 size drives the scrollbars and the dimensions of copied and saved images
        ' alike.
        foglio.AutoScrollMinSize = New Size(700, 1000)
    End Sub

    Private Sub foglio_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        Dim rettangolo As Rectangle
        ' Using the scroll offset as origin moves the drawing with the scrollbars: scrolled 300 px
        ' right, the chart starts at x = -300.
        rettangolo = New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        ModuloDisegna.DisegnaSptLiq(e.Graphics, rettangolo)
    End Sub

    Private Sub foglio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        ' Pre-fills the name box with a pattern; DefaultExt adds .jpg when the user types a name
        ' without extension.
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Width and height come from the virtual size, so the saved file is the complete
            ' chart, not the visible part.
            ModuloDisegna.SalvaDisegnoSptLiq(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If
    End Sub

    Private Sub tsb_proppag_Click(sender As Object, e As EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(sender As Object, e As EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoLiq"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub
    Private Sub CopiaInAppunti()

        Dim immagine_bmp As Bitmap 'immagine raster del grafico
        Dim contenitore As Windows.Forms.DataObject
        Dim usingChart As Graphics

        With foglio.AutoScrollMinSize
            ' Bitmap matches the virtual sheet, 700x1000 pixels.
            immagine_bmp = New Bitmap(.Width, foglio.AutoScrollMinSize.Height)
        End With

        usingChart = Graphics.FromImage(immagine_bmp)
        ' Fills white because a freshly created bitmap is transparent.
        usingChart.Clear(Color.White)

        'disegno nel recipiente immagine
        With usingChart
            ' Rectangle at (0,0) ignores scrolling, so the copy always contains the entire chart.
            ModuloDisegna.DisegnaSptLiq(usingChart, New Rectangle(0, 0, immagine_bmp.Width, immagine_bmp.Height))
            usingChart.Dispose()

            'mando l'immagine nella clipboard di Windows
            contenitore = New Windows.Forms.DataObject
            contenitore.SetData(immagine_bmp.GetType, immagine_bmp)
            ' Passing True leaves the image on the clipboard even after the program closes.
            Windows.Forms.Clipboard.SetDataObject(contenitore, True)
        End With
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        Dim rettangolo As Rectangle
        ' The margin rectangle becomes the drawing area, so the printed chart is placed inside the
        ' page margins; one page only, since HasMorePages is not set.
        rettangolo = e.MarginBounds
        ModuloDisegna.DisegnaSptLiq(e.Graphics, rettangolo)
    End Sub

    ''' <summary>
    ''' ScalaFontDpi is called with 96 after InitializeComponent, when the controls already exist.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub
End Class

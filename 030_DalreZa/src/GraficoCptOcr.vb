' Windows form that shows a geotechnical chart drawn by DisegnaCptOcr on the scrollable panel
' foglio, and lets the user copy it to the clipboard, save it as a JPG or print it. Every output
' calls the same drawing routine and changes only the target surface and the rectangle it gets, so
' the chart layout is defined in one place.
Imports IS_Geotecnica
Imports MideVan

Public Class GraficoCptOCR

    Public Sub New()
        InitializeComponent()
        Call WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub GraficoCptOCR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The 600x1000 virtual sheet size is also the size used for the clipboard bitmap and the
        ' saved image.
        foglio.AutoScrollMinSize = New Size(600, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' AutoScrollPosition is negative when scrolled, so the chart moves with the scrollbars.
        ' For example, scrolling down 200 gives a rectangle at (0,-200) sized 600x1000.
        Dim rect As New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        Call DisegnaCptOcr(e.Graphics, rect)
    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub


    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        Call CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Passes the virtual sheet size, so the saved image matches the full on-screen layout
            ' rather than the visible part.
            Call SalvaDisegnoCptOcr(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoOCR"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    'Copia il disegno negli Appunti
    Private Sub CopiaInAppunti()
        ' The bitmap covers the whole virtual sheet, not just the visible area.
        Dim bit As New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim graph As Graphics = Graphics.FromImage(bit)
        graph.Clear(Color.White)
        With graph
            Dim rect As New Rectangle(0, 0, bit.Width, bit.Height)
            Call DisegnaCptOcr(graph, rect)
            graph.Dispose()
            Dim ObJDati As New DataObject
            ObJDati.SetData(bit.GetType(), bit)
            ' True keeps the bitmap on the clipboard after the application exits.
            Clipboard.SetDataObject(ObJDati, True)
        End With
    End Sub


    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        With e.Graphics
            ' Printing draws into the page margin bounds, so the chart size follows the page setup
            ' rather than the 600x1000 sheet.
            Dim rect As Rectangle = e.MarginBounds
            Call DisegnaCptOcr(e.Graphics, rect)
        End With
    End Sub


End Class

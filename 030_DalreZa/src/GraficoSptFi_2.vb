' Shows a scrollable graph sheet drawn by DisegnaSptFi_2, with clipboard copy, JPG save and
' printing. The screen paint, the copy and the save use the 800 by 1000 sheet size. Printing
' instead gives the routine the page's margin rectangle, so the printed graph is fitted to the
' area inside the margins. Printing starts only after the print dialog returns OK.
Imports MideVan.WGui

Public Class GraficoSptFi_2

    Private Sub GraficoSptFi_2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Grafico Fi prova S.P.T."
        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Grafico Fi prova D.P."
        End If

        ' This sheet is narrower than the 1e2 graph, and its size also sets the size of the saved
        ' and copied images.
        foglio.AutoScrollMinSize = New Size(800, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint

        Dim r As Rectangle
        ' Offsetting by the negative scroll position keeps the drawing aligned with the
        ' scrollbars, and the size stays the full sheet whatever the window size.
        r = New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        DisegnaSptFi_2(e.Graphics, r)
    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Invalidate()
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The full sheet size is passed so the saved JPG matches the clipboard image.
            SalvaDisegnoSptFi_2(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoFi"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Print raises PrintPage. The handler never sets HasMorePages, so a single page is
            ' output.
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()
        Dim bmp As Bitmap
        Dim g As Graphics
        Dim Data As Windows.Forms.DataObject

        bmp = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        g = Graphics.FromImage(bmp)
        ' A new bitmap is transparent, so it is cleared to white before drawing.
        g.Clear(Color.White)
        With g
            Dim r As Rectangle
            r = New Rectangle(0, 0, bmp.Width, bmp.Height)
            DisegnaSptFi_2(g, r)
            g.Dispose()
            Data = New Windows.Forms.DataObject
            Data.SetData(bmp.GetType, bmp)
            ' True keeps the image on the clipboard after the program exits.
            Clipboard.SetDataObject(Data, True)
        End With

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        ' MarginBounds is the printable area inside the page margins, measured in printer display
        ' units (hundredths of an inch), and it replaces the on-screen sheet size as the drawing
        ' area.
        Dim r As Rectangle = e.MarginBounds
        DisegnaSptFi_2(e.Graphics, r)
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ScalaFontDpi(Me, 96)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class

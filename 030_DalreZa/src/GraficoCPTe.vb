''' <summary>
''' Shows a drawing on a scrollable panel, with toolbar commands to copy it to the clipboard, save
''' it as JPG, set up the page and print. Screen painting, the clipboard bitmap and each printed
''' page all go through DisegnaCptE, which receives a Graphics and the rectangle to fill. The sheet
''' size set on load (700 by 1000) is shared by the scroll area, the copied bitmap and the width and
''' height given to SalvaDisegnoCptE.
''' </summary>
Public Class GraficoCptE

#Region " Costruttore "

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Placed after InitializeComponent because the controls must exist before their fonts are
        ' scaled.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

#End Region

#Region " Gestione Form "

    Private Sub GraficoCptE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        foglio.AutoScrollMinSize = New Size(700, 1000)

    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint

        ' A negative scroll offset moves the origin off-screen; scrolled 300 down, the sheet
        ' starts at Y = -300 so its lower part shows.
        Dim rect As Rectangle = New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)

        'modulo di disegno 
        DisegnaCptE(e.Graphics, rect)

    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize

        Invalidate()

    End Sub

    Private Sub tsb_copia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_copia.Click

        CopiaInAppunti()

    End Sub

    Private Sub tsb_salva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_salva.Click

        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The 700x1000 sheet size is passed rather than the panel size, so saving is
            ' unaffected by scrolling or resizing.
            SalvaDisegnoCptE(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If

    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click

        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click

        PrintDocument1.DocumentName = "IS GeoStrati - GraficoE"

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()

        End If
    End Sub

#End Region

#Region " Gestione Copia negli appunti "

    Private Sub CopiaInAppunti()

        Dim myBitmap As Bitmap = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim g As Graphics = Graphics.FromImage(myBitmap)

        ' Without this fill the freshly created bitmap would stay transparent under the drawing.
        g.Clear(Color.White)

        With g
            ' Origin 0,0 draws the full sheet unscrolled into the bitmap.
            Dim rect As Rectangle = New Rectangle(0, 0, myBitmap.Width, myBitmap.Height)
            DisegnaCptE(g, rect)
            g.Dispose()

            'preso dal riferimento Microsoft KB 323576
            Dim d As System.Windows.Forms.DataObject
            d = New System.Windows.Forms.DataObject()
            d.SetData(myBitmap.GetType, myBitmap)
            ' Passing True leaves the data on the clipboard once the program exits.
            System.Windows.Forms.Clipboard.SetDataObject(d, True)
        End With
    End Sub

#End Region

#Region " Gestione Stampa "

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim g As Graphics = e.Graphics
        ' Printing draws into the page's margin area instead of the on-screen sheet rectangle.
        Dim rect As Rectangle = e.MarginBounds

        DisegnaCptE(e.Graphics, rect)

    End Sub

#End Region

End Class

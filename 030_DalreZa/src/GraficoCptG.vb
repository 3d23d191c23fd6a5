' Displays the drawing made by DisegnaCptG in the scroll panel foglio and offers copying it to the
' clipboard as a bitmap, saving it as a JPG through SalvaDisegnoCptG and printing it. The canvas
' size stored on load in foglio.AutoScrollMinSize sizes the on-screen rectangle, the clipboard
' bitmap and the saved image alike, while printing uses the page margins instead.
Imports System.Drawing.Printing


''' <summary>
''' Each output path calls DisegnaCptG with a Graphics and a target rectangle, so the result on
''' screen, on the clipboard and on paper comes from that one routine.
''' </summary>
Public Class GraficoCptG

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub GraficoCptG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 600 wide by 1000 high; the panel shows scrollbars when its client area is smaller, and
        ' this size is reused for copying and saving.
        foglio.AutoScrollMinSize = New Drawing.Size(600, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' AutoScrollPosition is zero or negative once scrolled, so scrolled right 50 and down 300
        ' pixels the rectangle is (-50, -300, 600, 1000) and the drawing shifts with the view.
        Dim rect As New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        DisegnaCptG(e.Graphics, rect)
    End Sub

    Private Sub foglio_Resize1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        'copia in appunti
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        'salva come grafico (formato jpg) 
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The saved image takes the full canvas size rather than the visible part of the
            ' panel.
            SalvaDisegnoCptG(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If

    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        'stampa il foglio 

        PrintDocument1.DocumentName = "IS GeoStrati - GraficoG"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Print raises PrintPage; HasMorePages is never set there, so a single page is
            ' printed.
            PrintDocument1.Print()
        End If

    End Sub
    Private Sub CopiaInAppunti()
        'Create a bitmap object.
        Dim bitmap As Bitmap = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)

        'Create a Graphics object.
        Dim myGraphics As Graphics = Graphics.FromImage(bitmap)
        ' A new bitmap starts transparent, so it is filled white before drawing.
        myGraphics.Clear(Color.White)

        'Make a rectangle with the size of the bitmap.
        With myGraphics
            Dim rect As New Rectangle(0, 0, bitmap.Width, bitmap.Height)
            ' The rectangle starts at the origin, so the whole canvas is drawn whatever the scroll
            ' position; the Graphics is released before the bitmap goes to the clipboard, and
            ' passing True to SetDataObject keeps the image there after the program closes.
            DisegnaCptG(myGraphics, rect)

            ' Release the Graphics object.
            myGraphics.Dispose()

            'Create a DataObject.
            Dim dataObj As DataObject = New DataObject

            ' Place the bitmap object into the DataObject object by calling the SetData method.
            dataObj.SetData(bitmap.GetType, bitmap)

            ' Set the Clipboard data by calling the SetDataObject method.
            Clipboard.SetDataObject(dataObj, True)
        End With


    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        With e.Graphics
            ' The margin rectangle replaces the canvas size, so DisegnaCptG receives the printable
            ' area inside the page margins.
            Dim rect As Rectangle = e.MarginBounds
            DisegnaCptG(e.Graphics, rect)
        End With
    End Sub
End Class

''' <summary>
''' Shows the drawing produced by DisegnaCptFi in the scroll panel foglio and lets the user copy it
''' to the clipboard, save it as a JPG or print it. Each output path calls DisegnaCptFi with a
''' Graphics and a target rectangle: the scrolled panel on paint, a white bitmap for the clipboard,
''' the page margins for printing. The canvas size stored on load in foglio.AutoScrollMinSize sizes
''' the on-screen rectangle, the clipboard bitmap and the saved image, so it must be set before any
''' of them runs.
''' </summary>
Public Class GraficoCptFI_2

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub GraficoCptFi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 1000 by 1000 is the canvas size; the panel shows scrollbars when its client area is
        ' smaller.
        foglio.AutoScrollMinSize = New Drawing.Size(1000, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' AutoScrollPosition is zero or negative once scrolled, so the drawing moves with the
        ' scrollbars; scrolled down 200 pixels the rectangle becomes (0, -200, 1000, 1000).
        Dim rect As New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        DisegnaCptFi(e.Graphics, rect)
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
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The saved image takes the full canvas size, not the visible part of the panel.
            SalvaDisegnoCptFi(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If

    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoFi"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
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
            ' Unlike the on-screen rectangle this one starts at the origin, so the whole canvas is
            ' copied whatever the scroll position.
            DisegnaCptFi(myGraphics, rect)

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
            ' The margin rectangle replaces the canvas size, so DisegnaCptFi receives the
            ' printable area inside the page margins.
            Dim rect As Rectangle = e.MarginBounds
            DisegnaCptFi(e.Graphics, rect)
        End With
    End Sub

End Class

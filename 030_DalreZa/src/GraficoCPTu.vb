' Draws one chart through DisegnaU onto whichever surface is asked for, passing it a target
' rectangle. On screen the panel foglio gets a 600x800 scrollable area. The bitmaps copied to the
' clipboard or saved as JPEG take that same size from AutoScrollMinSize. Printing hands DisegnaU
' the page margin bounds instead.
Imports System.Drawing.Imaging

Public Class GraficoCPTu

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub GraficoCPTu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This size is both the scroll extent and the pixel size of exported bitmaps; a zero width
        ' or height would make the Bitmap constructors throw.
        foglio.AutoScrollMinSize = New System.Drawing.Size(600, 800)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        Dim r As System.Drawing.Rectangle
        ' AutoScrollPosition is negative when scrolled, e.g. (0,-200) after scrolling down 200
        ' pixels, so the drawing origin moves up and the visible part follows the scrollbar.
        r = New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        DisegnaU(e.Graphics, r)
    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = ("file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*")
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SalvaDisegno(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - PressInterstiz"
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

#Region " Copia in appunti, salva e stampa "
    Private Sub CopiaInAppunti()
        Dim Img As New Bitmap(foglio.AutoScrollMinSize.Width, _
        foglio.AutoScrollMinSize.Height)
        Dim grImg As Graphics = Graphics.FromImage(Img)
        ' A new Bitmap starts fully transparent, so the white fill gives the copied image a solid
        ' background.
        grImg.Clear(Color.White)

        With grImg
            DisegnaU(grImg, New Rectangle(0, 0, Img.Width, Img.Height))

            ' Only the Graphics is released; the bitmap is handed to the clipboard, and True asks
            ' for the data to stay after the application exits.
            grImg.Dispose()
            Dim dato As New DataObject
            dato.SetData(Img.GetType, Img)
            Clipboard.SetDataObject(dato, True)
        End With
    End Sub
    Private Sub SalvaDisegno(ByVal nf As String)
        Dim Img As New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim grImg As Graphics = Graphics.FromImage(Img)
        Try
            grImg.Clear(Color.White)

            With grImg
                DisegnaU(grImg, New Rectangle(0, 0, Img.Width, Img.Height))

                ' The format is always JPEG, whatever extension is typed in the dialog.
                Img.Save(nf, Imaging.ImageFormat.Jpeg)
            End With
        Finally
            ' Runs even when the save throws, for example on an unwritable path, and the exception
            ' still reaches the caller.
            grImg.Dispose()
            Img.Dispose()
        End Try
    End Sub
#End Region

#Region " Stampa "
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        With e.Graphics
            ' HasMorePages is never set, so only one page is printed, with the chart drawn inside
            ' its margins.
            DisegnaU(e.Graphics, e.MarginBounds)
        End With
    End Sub

#End Region

End Class

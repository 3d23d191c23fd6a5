''' <summary>
''' Shows a chart drawn by ModuloDisegna.DisegnaDP in the scrollable panel foglio, and lets the user
''' copy it to the clipboard, save it as a JPEG file, set up the page and print it. Every output
''' path calls DisegnaDP with a Graphics and a target rectangle, and only the rectangle differs. On
''' screen it is the scrolled virtual area, for clipboard and file it is a bitmap-sized rectangle at
''' 0,0, and for printing it is the page margins. The virtual size set on Load also sets the bitmap
''' size.
''' </summary>
Public Class GraficoDpDr

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub GraficoDpDr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Virtual drawing area of 300 by 1000 pixels. Scrollbars appear when the panel is smaller,
        ' and copy and save use this same size for their bitmap.
        Me.foglio.AutoScrollMinSize = New Size(300, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' AutoScrollPosition is negative once the panel has scrolled. Scrolled down 200 pixels it
        ' is (0, -200), so the drawing starts 200 pixels above the panel and its virtual row 200
        ' shows at the top.
        Dim rett As New Rectangle(Me.foglio.AutoScrollPosition, Me.foglio.AutoScrollMinSize)
        ModuloDisegna.DisegnaDP(e.Graphics, rett)
    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        ' The dialog opens with *.jpg in the name box, and DefaultExt appends .jpg when the user
        ' types a name without an extension.
        SaveFileDialog1.FileName = "*.jpg"
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            SalvaDisegno(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoDr"
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then PrintDocument1.Print()

    End Sub

    ''' <summary>
    ''' Renders the whole virtual area from 0,0 onto a white bitmap, so the result does not depend
    ''' on the scroll position. Passing True to SetDataObject keeps the image on the clipboard after
    ''' the program exits.
    ''' </summary>
    Private Sub CopiaInAppunti()
        Dim bmAppunti As New Bitmap(Me.foglio.AutoScrollMinSize.Width, Me.foglio.AutoScrollMinSize.Height)
        Dim grAppunti As Graphics = Graphics.FromImage(bmAppunti)
        grAppunti.Clear(Color.White)
        With grAppunti
            Dim rett As New Rectangle(0, 0, bmAppunti.Width, bmAppunti.Height)
            ModuloDisegna.DisegnaDP(grAppunti, rett)
            grAppunti.Dispose()
            Dim data As New DataObject()
            data.SetData(bmAppunti.GetType(), bmAppunti)
            Clipboard.SetDataObject(data, True)
        End With
    End Sub

    Private Sub SalvaDisegno(ByVal nf As String)
        Dim bmAppunti As New Bitmap(Me.foglio.AutoScrollMinSize.Width, Me.foglio.AutoScrollMinSize.Height)
        Dim grAppunti As Graphics = Graphics.FromImage(bmAppunti)
        grAppunti.Clear(Color.White)

        With grAppunti
            Dim rett As New Rectangle(0, 0, bmAppunti.Width, bmAppunti.Height)
            ModuloDisegna.DisegnaDP(grAppunti, rett)
            grAppunti.Dispose()
            ' Disposing in Finally releases the bitmap even when Save throws, for example on a
            ' path that cannot be written.
            Try
                bmAppunti.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
            Finally
                bmAppunti.Dispose()
            End Try
        End With
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        With e.Graphics
            ' The target is the page's margin rectangle, not the 300 by 1000 screen area.
            Dim rett As Rectangle = e.MarginBounds
            ModuloDisegna.DisegnaDP(e.Graphics, rett)
        End With
    End Sub
End Class

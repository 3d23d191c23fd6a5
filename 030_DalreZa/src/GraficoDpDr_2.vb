''' <summary>
''' Shows the chart drawn by ModuloDisegna.DisegnaDpDr in the scrollable panel foglio, with copy,
''' JPEG save, page setup and print. Screen, clipboard and print all call DisegnaDpDr with the
''' Graphics and target rectangle each output needs. Saving hands the virtual width and height to
''' ModuloDisegna.SalvaDisegnoDpDr, so this form does not build that bitmap itself. The constructor
''' adjusts fonts only after the designer has created the controls.
''' </summary>
Public Class GraficoDpDr_2

    Private Sub GraficoDpDr_2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Grafico Dr prova D.P."
        ' 800 by 1000 virtual area, which the clipboard bitmap and the saved file both take as
        ' their size.
        Me.foglio.AutoScrollMinSize = New Size(800, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' A negative AutoScrollPosition moves the drawing up and left, so scrolling 300 pixels
        ' right shows virtual column 300 at the panel's left edge.
        Dim rett As New Rectangle(Me.foglio.AutoScrollPosition, Me.foglio.AutoScrollMinSize)
        ModuloDisegna.DisegnaDpDr(e.Graphics, rett)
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
        SaveFileDialog1.FileName = "*.jpg"
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' Passes the virtual size rather than the visible panel size, so the saved image
            ' covers the whole chart.
            ModuloDisegna.SalvaDisegnoDpDr(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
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
    ''' Draws from 0,0 on a white bitmap of the full virtual size, ignoring the current scroll. The
    ''' True argument to SetDataObject keeps the data after the program exits.
    ''' </summary>
    Private Sub CopiaInAppunti()
        Dim bmAppunti As New Bitmap(Me.foglio.AutoScrollMinSize.Width, Me.foglio.AutoScrollMinSize.Height)
        Dim grAppunti As Graphics = Graphics.FromImage(bmAppunti)
        grAppunti.Clear(Color.White)
        With grAppunti
            Dim rett As New Rectangle(0, 0, bmAppunti.Width, bmAppunti.Height)
            ModuloDisegna.DisegnaDpDr(grAppunti, rett)
            grAppunti.Dispose()
            Dim data As New DataObject()
            data.SetData(bmAppunti.GetType(), bmAppunti)
            Clipboard.SetDataObject(data, True)
        End With
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        With e.Graphics
            ' Printing draws into the page's margin rectangle.
            Dim rett As Rectangle = e.MarginBounds
            ModuloDisegna.DisegnaDpDr(e.Graphics, rett)
        End With
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub
End Class

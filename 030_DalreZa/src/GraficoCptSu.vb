' Shows a chart drawn by ModuloDisegna.DisegnaCptCu on the scrollable panel foglio, and lets the
' user copy, save or print it. Each output gives the same drawing routine a different Graphics and
' target rectangle: the scrolled panel, a white bitmap of the whole sheet, or the printed page
' margins. The 600 by 1000 virtual sheet size set at load is shared by painting, copying and
' saving.
Imports MideVan
Imports System.Drawing.Printing

Public Class GraficoCptSu
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        WGui.ScalaFontDpi(Me, 96)
    End Sub
    Private Sub GraficoCptSu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets the virtual sheet size that the paint, copy and save routines all read back.
        foglio.AutoScrollMinSize = New System.Drawing.Size(600, 1000)
    End Sub
    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' Offsetting by AutoScrollPosition follows the scroll: scrolled down 200 pixels, the
        ' rectangle starts at y = -200, so the middle of the 1000-pixel sheet shows.
        ModuloDisegna.DisegnaCptCu(e.Graphics, New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize))
    End Sub
    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate() 'Il giusto innesto a catena
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        Call CopiaInAppunti()
    End Sub
    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If (SaveFileDialog1.ShowDialog()) = Windows.Forms.DialogResult.OK Then
            ' Saves at the full virtual sheet size, whatever part is currently scrolled into view.
            ModuloDisegna.SalvaDisegnoCptSu(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If
    End Sub
    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub
    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoSu"
        If (PrintDialog1.ShowDialog()) = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub
    Private Sub CopiaInAppunti()

        ' Sized to the whole sheet, not the visible area; cleared to white because a new bitmap
        ' starts transparent.
        Dim bmap As New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim gr As Graphics = Graphics.FromImage(bmap)
        gr.Clear(Color.White)

        With gr
            ModuloDisegna.DisegnaCptCu(gr, New Rectangle(0, 0, bmap.Width, bmap.Height))
            gr.Dispose()
            Dim dob As New DataObject()
            dob.SetData(bmap.GetType(), bmap)
            ' True keeps the image on the clipboard after the program exits.
            Clipboard.SetDataObject(dob, True)
        End With
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim gr As Graphics = e.Graphics
        ' Drawing into MarginBounds fits the chart inside the page margins; HasMorePages is left
        ' false, so one page prints.
        ModuloDisegna.DisegnaCptCu(e.Graphics, e.MarginBounds)
    End Sub
End Class

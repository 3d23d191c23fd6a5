' A window that shows one chart drawn by DisegnaSptFi_1, calling that single routine for the
' screen, the clipboard and the printer. Each path supplies its own Graphics and target rectangle:
' painting the scrollable panel offsets the rectangle by the scroll position, copying draws into a
' white in-memory bitmap of the full virtual size, and printing draws inside the page margins. The
' title is chosen at load from the shared gs_punpro value. The 1000 by 1000 virtual size set at
' load is what painting and copying both read back.
Imports MideVan.WGui

Public Class GraficoSptFi

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Called after InitializeComponent, so the controls it receives already exist.
        ScalaFontDpi(Me, 96)

    End Sub

    Private Sub GraficoSptFi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' If gs_punpro matches neither test type, the title set in the designer stays.
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Grafico Fi prova S.P.T."
        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Grafico Fi prova D.P."
        End If
        ' foglio shows scroll bars whenever it is smaller than this area.
        foglio.AutoScrollMinSize = New Size(1000, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' AutoScrollPosition is zero or negative while scrolled, so the drawing origin moves up
        ' and left by the scroll amount; scrolled 200 px down, the rectangle starts at (0, -200).
        Dim RectDaDis As New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        DisegnaSptFi_1(e.Graphics, RectDaDis)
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

        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoFi"
        If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()
        ' The bitmap takes the whole virtual size rather than the visible part, so the copy holds
        ' the full chart whatever the scroll position.
        Dim MemBmp As New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim Dest As Graphics = Graphics.FromImage(MemBmp)
        Dest.Clear(Color.White)
        With Dest
            Dim RectToPaint As New Rectangle(0, 0, MemBmp.Width, MemBmp.Height)
            Call DisegnaSptFi_1(Dest, RectToPaint)
            ' Only the Graphics is released here; the bitmap itself still goes to the clipboard.
            Dest.Dispose()
            Dim Dati As New DataObject()
            Dati.SetData(MemBmp.GetType, MemBmp)
            ' Passing True keeps the data on the clipboard after the application exits.
            Clipboard.SetDataObject(Dati, True)
        End With
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        Dim Rect As Rectangle
        ' MarginBounds keeps the chart inside the page margins.
        Rect = e.MarginBounds
        DisegnaSptFi_1(e.Graphics, Rect)
    End Sub
End Class

' Shows the chart drawn by DisegnaSptCu on the scrollable panel foglio and offers clipboard copy,
' JPG saving and printing. The panel's virtual size is always 700 by 1000. The same drawing
' routine serves the screen, the off-screen clipboard bitmap and the printed page, each time with
' a different target rectangle. The window title follows the global gs_punpro.
Imports MideVan

Public Class GraficoSptCu

    ''' <summary>
    ''' When gs_punpro is neither TipoProva.spt nor TipoProva.dp, the title keeps the value set in
    ''' the designer.
    ''' </summary>
    Private Sub GraficoSptG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'titolo
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Grafico Cu prova S.P.T."
        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Grafico Cu prova D.P."
        End If

        'Imposto dimensione panel
        foglio.AutoScrollMinSize = New Size(700, 1000)

    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint

        ' The negative AutoScrollPosition moves the 700 by 1000 drawing with the scroll bars. For
        ' example, a position of (-100,-300) draws it 100 pixels left and 300 pixels up.
        Dim rec As New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)

        DisegnaSptCu(e.Graphics, rec)

    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Invalidate()
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        Call CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The saved image always measures 700 by 1000, matching the virtual panel rather than
            ' the window.
            SalvaDisegnoSptCu(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        Me.PrintDocument1.DocumentName = "IS GeoStrati - GraficoCu"
        If Me.PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()

        ' The bitmap uses the full virtual size with origin (0,0), so the copy always holds the
        ' whole chart, whatever the scroll position.
        Dim bm As New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim gr As Graphics = Graphics.FromImage(bm)

        'azzeramento foglio
        gr.Clear(Color.White)

        With gr
            Call DisegnaSptCu(gr, New Rectangle(0, 0, bm.Width, bm.Height))
        End With

        'liberio memoria
        gr.Dispose()

        'copi disegno in appunti
        Dim da As System.Type = bm.GetType
        Dim dataObj As New DataObject()
        dataObj.SetData(da, bm)
        ' True keeps the image on the clipboard after the application closes.
        Clipboard.SetDataObject(dataObj, True)

    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        WGui.ScalaFontDpi(Me, 96)

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim gr As Graphics = e.Graphics
        ' On paper the chart is fitted into the page area inside the margins instead of the 700 by
        ' 1000 screen size.
        Dim rec As Rectangle = e.MarginBounds

        DisegnaSptCu(e.Graphics, rec)
    End Sub
End Class

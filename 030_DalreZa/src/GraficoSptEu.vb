''' <summary>
''' Shows a chart of Eu values for an S.P.T. or D.P. test and lets the user copy it, save it as an
''' image or print it. All output goes through DisegnaSptEu, which receives a Graphics and a target
''' rectangle: the scrolling panel, a white bitmap for the clipboard and the printed page each
''' supply their own. The panel's AutoScrollMinSize of 400x1000, set on load, is the drawing size
''' shared by painting, copying and saving.
''' </summary>
Public Class GraficoSptEu

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub GraficoSptEu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title follows the test type in gs_punpro; any other value keeps the designer's
        ' title.
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Grafico Eu prova S.P.T."
        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Grafico Eu prova D.P."
        End If

        'PANNELLO foglio DI DISEGNO
        'dimensione virtuale: gestita in automatico grazie alla proprietà Dock impostata a Fill

        'dimensione minima virtuale
        foglio.AutoScrollMinSize = New Size(400, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' AutoScrollPosition becomes negative as the panel scrolls, so the chart is drawn shifted
        ' up or left and the visible part follows the scrollbars, always at full virtual size.
        Dim dimRect As New Rectangle(foglio.AutoScrollPosition, _
        foglio.AutoScrollMinSize)
        DisegnaSptEu(e.Graphics, dimRect)
    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    'gestione tasti di comando
    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'gestione salvataggio su file immagine
            SalvaDisegnoSptEu(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoEu"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    '***************************************************************
    Private Sub CopiaInAppunti()
        ' The chart is rendered at origin 0,0 on a white bitmap, so the copy ignores the current
        ' scroll.
        Dim bitmap1 As New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim g As Graphics = Graphics.FromImage(bitmap1)
        g.Clear(Color.White)
        With g
            DisegnaSptEu(g, New Rectangle(0, 0, bitmap1.Width, bitmap1.Height))
            'copia bitmap negli appunti
            g.Dispose()
            Dim dataObj As New DataObject()
            dataObj.SetData(bitmap1.GetType(), bitmap1)
            ' Passing True keeps the image on the clipboard after the program closes.
            Clipboard.SetDataObject(dataObj, True)
        End With
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, _
      ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
      Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        ' The chart is fitted to the page's margin rectangle.
        Dim r As Rectangle = e.MarginBounds
        DisegnaSptEu(e.Graphics, r)
    End Sub

End Class

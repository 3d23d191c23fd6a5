''' <summary>
''' Displays a drawing on the scrollable panel foglio and lets the user copy it to the clipboard,
''' save it as a JPG or print it. The global flag gs_cpt_attfs sets both the panel's virtual size
''' (400 or 300 wide, 1000 tall) and which routine draws: DisegnaQcFs or DisegnaQc. The screen and
''' the clipboard copy therefore always show the same variant. Saving and copying use the panel's
''' virtual size, not the visible window size.
''' </summary>
Public Class GraficoQcFs

    Private Sub GraficoQcFs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Imposto dimensione panel
        If gs_cpt_attfs Then
            foglio.AutoScrollMinSize = New Size(400, 1000)
        Else
            foglio.AutoScrollMinSize = New Size(300, 1000)
        End If

    End Sub


    Private Sub foglio_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint

        ' AutoScrollPosition is negative once scrolled, so after scrolling down 200 pixels the
        ' rectangle starts at (0,-200). The drawing shifts up by that much but keeps its full
        ' 1000-pixel height.
        Dim rec As New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)

        If gs_cpt_attfs Then
            Call DisegnaQcFs(e.Graphics, rec)
        Else
            Call DisegnaQc(e.Graphics, rec)
        End If

    End Sub

    
    Private Sub foglio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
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
            ' The image is saved at the full virtual size, for example 400 by 1000, however much
            ' of the panel is visible.
            SalvaDisegnoQcFs(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If

    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        Me.PrintDocument1.DocumentName = "IS GeoStrati - GraficoQc"
        If Me.PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()

        ' The drawing is rendered off screen at the full virtual size with origin (0,0), so the
        ' copy does not depend on the current scroll position.
        Dim bm As New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim gr As Graphics = Graphics.FromImage(bm)

        'azzeramento foglio
        gr.Clear(Color.White)

        If gs_cpt_attfs Then
            Call DisegnaQcFs(gr, New Rectangle(0, 0, bm.Width, bm.Height))
        Else
            Call DisegnaQc(gr, New Rectangle(0, 0, bm.Width, bm.Height))
        End If

        'liberio memoria
        gr.Dispose()

        'copi disegno in appunti
        Dim da As System.Type = bm.GetType
        Dim dataObj As New DataObject()
        dataObj.SetData(da, bm)
        ' Passing True keeps the bitmap on the clipboard after the application exits.
        Clipboard.SetDataObject(dataObj, True)

    End Sub


End Class

' Shows a chart drawn by DisegnaSptDr in the scrollable panel foglio and sends the same drawing to
' the clipboard, to a file through SalvaDisegnoSptDr, and to the printer. Each path hands
' DisegnaSptDr a Graphics and a target rectangle, and only the rectangle changes between them. The
' virtual size that the Load handler stores in foglio.AutoScrollMinSize is also read by painting,
' copying and saving, so those steps depend on Load having run first.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

'''<summary>
'''Form grafico prova spt 
'''</summary>
Public Class GraficoSptDr_2

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub GraficoSptDR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the spt and dp cases set the title and the 800 by 1000 virtual area. Any other
        ' gs_punpro value leaves AutoScrollMinSize as it was, and copy and save then use that
        ' size.
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Grafico Dr prova S.P.T."
            'ridefinisco area di scroll sull zoommax
            foglio.AutoScrollMinSize = New Size(800, 1000)

        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Grafico Dr prova D.P."
            foglio.AutoScrollMinSize = New Size(800, 1000)
        End If



    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        'ridefinisco la finestra estesa grafica
        Dim proiezione As New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        DisegnaSptDr(e.Graphics, proiezione)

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
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SalvaDisegnoSptDr(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If

    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - GraficoDr"
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub

    Private Sub CopiaInAppunti()
        With foglio.AutoScrollMinSize
            Dim myImage As New Bitmap(.Width, foglio.AutoScrollMinSize.Height)
            Dim g = Graphics.FromImage(myImage)
            ' The new bitmap is filled with white first, so the copied image has a white
            ' background and not transparent pixels.
            g.Clear(Color.White)
            With g
                DisegnaSptDr(g, New Rectangle(0, 0, myImage.Width, myImage.Height))
                g.Dispose()
                Dim myData = New DataObject()
                myData.SetData(myImage.GetType(), myImage)
                ' Passing True keeps the image on the clipboard after the application exits.
                Clipboard.SetDataObject(myData, True)
            End With
        End With

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        ' The page's margin rectangle replaces the scroll size here, so the printed chart is
        ' fitted to the printable area.
        Dim proiezione As Rectangle = e.MarginBounds
        DisegnaSptDr(e.Graphics, proiezione)
    End Sub


End Class

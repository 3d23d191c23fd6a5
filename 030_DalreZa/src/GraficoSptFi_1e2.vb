' Shows a scrollable graph sheet and leaves all drawing to DisegnaSptFi_1e2, which is given a
' Graphics and a target rectangle. The screen paint, the clipboard copy and the JPG save (through
' SalvaDisegnoSptFi_1e2) all use the 1250 by 1000 sheet size set on load. A toolbar button flips
' the shared gs_spt_fi_scuro flag and repaints the sheet.
Imports MideVan.WGui

Public Class GraficoSptFi_1e2

    Private Sub GraficoSptFi_1e2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The title follows the shared test-type setting, and any other value keeps the designer's
        ' title.
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Grafico Fi prova S.P.T."
        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Grafico Fi prova D.P."
        End If

        ' This fixed size sets the scroll range and is reused as the size of the copied and saved
        ' images.
        foglio.AutoScrollMinSize = New Size(1250, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        Dim r As Rectangle
        ' AutoScrollPosition is negative once scrolled, so the drawing moves with the scrollbars.
        ' Scrolled 200 px down, the origin is (0, -200) and the sheet's top lies 200 px above the
        ' view.
        r = New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        DisegnaSptFi_1e2(e.Graphics, r)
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
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SalvaDisegnoSptFi_1e2(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If
    End Sub

    Private Sub CopiaInAppunti()
        Dim bmp As Bitmap
        Dim g As Graphics
        Dim Data As Windows.Forms.DataObject

        bmp = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        g = Graphics.FromImage(bmp)
        ' A new bitmap is transparent, so it is filled with white before the full sheet is drawn
        ' at origin 0,0.
        g.Clear(Color.White)
        With g
            Dim r As Rectangle
            r = New Rectangle(0, 0, bmp.Width, bmp.Height)
            DisegnaSptFi_1e2(g, r)
            g.Dispose()
            Data = New Windows.Forms.DataObject
            Data.SetData(bmp.GetType, bmp)
            ' True keeps the image on the clipboard after the program exits.
            Clipboard.SetDataObject(Data, True)
        End With
    End Sub

    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        If gs_spt_fi_scuro Then
            gs_spt_fi_scuro = False
        Else
            gs_spt_fi_scuro = True
        End If
        ' Repaint so the drawing routine reads the new flag value.
        foglio.Invalidate()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ScalaFontDpi(Me, 96)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class

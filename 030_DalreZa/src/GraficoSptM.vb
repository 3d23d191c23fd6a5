' Shows a shear-wave velocity chart for an S.P.T. or D.P. test in a scrollable panel, with toolbar
' buttons to copy, save or print it. The panel's Paint handler, the clipboard copy and the print
' page all call DisegnaSptM with a Graphics and a target rectangle, so each of them only chooses
' the surface and the area to draw into. The 600x1000 size set on load is the drawing area for the
' screen, the clipboard bitmap and the saved file.
Imports MideVan

Public Class GraficoSptM

    Private Sub GraficoSptG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' If gs_punpro matches neither test type, the title set in the designer stays unchanged.
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Grafico M prova S.P.T."
        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Grafico M prova D.P."
        End If

        ' Scroll della foglio 

        foglio.AutoScrollMinSize = New Size(600, 1000)

    End Sub

    Private Sub foglio_Paint1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint

        Dim rettangolo As Rectangle

        ' AutoScrollPosition turns negative once the panel is scrolled. After scrolling 200 pixels
        ' down, the rectangle starts at (0, -200), so row 200 of the sheet is drawn at the top of
        ' the panel.
        rettangolo = New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        DisegnaSptM(e.Graphics, rettangolo)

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
        ' The "*.jpg" preset only seeds the dialog. The path the user chooses is passed along with
        ' the sheet size.
        SaveFileDialog1.FileName = "*.jpg"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SalvaDisegnoSptM(SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If

    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click

        PrintDocument1.DocumentName = "IS GeoStrati - GraficoG"
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub


    Private Sub CopiaInAppunti()
        ' ******************************************
        ' * Copia nel ClipBoard (Appunti) invisible*
        ' ****************************************** 

        Dim a As Bitmap = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim g As Graphics = Graphics.FromImage(a)
        Dim rett As Rectangle

        g.Clear(Color.White)
        With g
            rett = New Rectangle(0, 0, a.Width, a.Height)
            DisegnaSptM(g, rett)
            ' The Graphics is released once drawing is done, before the bitmap goes to the
            ' clipboard. Passing True keeps the image on the clipboard after the program closes.
            g.Dispose()
            Dim dao As DataObject = New DataObject()
            dao.SetData(a.GetType(), a)
            Clipboard.SetDataObject(dao, True)
        End With
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        Dim rett As Rectangle
        ' MarginBounds sets the target to the area inside the page margins rather than to the
        ' 600x1000 sheet.
        rett = e.MarginBounds
        DisegnaSptM(e.Graphics, rett)
    End Sub

    Public Sub New()

        InitializeComponent()
        ' Runs after InitializeComponent, so the controls reached through Me already exist.
        WGui.ScalaFontDpi(Me, 96)

    End Sub

End Class

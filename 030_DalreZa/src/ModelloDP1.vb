' Shows a scrollable sheet with a soil model and the test's blow-count graph, and lets the user
' rescale, copy, save or print it. All output goes through Disegna, which works in millimetres
' from a given origin: the screen, the clipboard, the JPEG file and the printer each pass their
' own origin. Scale menu handlers change the shared gs_scala, then call ImpostaScala to resize the
' scroll area and invalidate to redraw. The scroll area also sets the size of the copied and saved
' bitmaps.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Drawing.Printing
Imports MideVan

Public Class ModelloDP1

    Inherits System.Windows.Forms.Form
    Public Sub New()

        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        WGui.ScalaFontDpi(Me, 96)
    End Sub

#Region "Toolbar e indipendenti"

    Private Sub ModelloDP1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The scroll area is sized before the first paint so the scrollbars already match the
        ' starting scale.
        Call ImpostaScala()

    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        Dim P0 As System.Drawing.Point
        Dim Pr As PointF

        ' AutoScrollPosition is zero or negative when scrolled. At 96 dpi, a scroll of 96 px down
        ' gives Pr.Y = 10 + 25.4*(-96)/96 = -15.4 mm, so the drawing moves up by one inch behind a
        ' fixed 19 by 10 mm margin.
        P0 = foglio.AutoScrollPosition
        Pr = New PointF(P0.X, P0.Y)
        Pr.X = 19.0# + (25.4# * Pr.X / e.Graphics.DpiX)
        Pr.Y = 10.0# + (25.4# * Pr.Y / e.Graphics.DpiY)
        Disegna(e.Graphics, Pr)

        ' gs_scala holds drawing millimetres per metre, so 50 is 1:20 (1000/20) and 40/3 is 1:75.
        ' Any value not listed here leaves the label unchanged.
        If gs_scala = 50 Then
            txt_scala.Text = "Scala 1 : 20"
        ElseIf gs_scala = 20 Then
            txt_scala.Text = "Scala 1 : 50"
        ElseIf gs_scala = 10 Then
            txt_scala.Text = "Scala 1 : 100"
        ElseIf gs_scala = 5 Then
            txt_scala.Text = "Scala 1 : 200"
        ElseIf gs_scala = (20 / 3) Then
            txt_scala.Text = "Scala 1 : 150"
        ElseIf gs_scala = (40 / 3) Then
            txt_scala.Text = "Scala 1 : 75"
        End If


    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        ' The drawn content depends on the visible area, so a resize repaints the whole sheet.
        foglio.Invalidate()
    End Sub

    Private Sub ImpostaScala()
        Dim grafica As Graphics
        Dim dy As Double
        Dim dx As Double
        Dim Z As Double

        ' The drawing stops at the shallower of the test's last depth and the base of all layers.
        Z = System.Math.Min(gs_zdp(gs_numdp - 1), gs_quosup(0) - StratiAltezzaTotale())
        ' Height = 80 mm plus the metres from the top level down to the floored lower level of the
        ' last layer, times the scale. For example, with a top at 0, a lower level of -12.4 and a
        ' scale of 10: 80 + 13*10 = 210 mm.
        dy = 80.0# + (gs_quosup(0) - System.Math.Floor(StratoQuotaInferiore(gs_nrostr - 1, Z))) * gs_scala

        grafica = CreateGraphics()
        dx = 1000.0#
        ' Converts millimetres to pixels. At 96 dpi, 210 mm becomes about 794 px. The width stays
        ' fixed at 1000 px.
        dy = grafica.DpiY * dy / 25.4
        grafica.Dispose()

        foglio.AutoScrollMinSize = (New System.Drawing.Size(CInt(dx), CInt(dy)))

    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        Call CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SalvaDisegno(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - ModelloDP"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()
        Dim img As Bitmap
        Dim Dta As DataObject
        Dim grafico As Graphics

        img = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        grafico = Graphics.FromImage(img)
        grafico.Clear(Color.White)
        ' The origin is (0,0) with no screen margin, and the bitmap has the full scroll size, so
        ' the whole sheet is copied regardless of scrolling.
        Disegna(grafico, New PointF(0.0#, 0.0#))
        grafico.Dispose()
        Dta = New DataObject()
        Dta.SetData(img.GetType, img)
        ' Passing True keeps the image on the clipboard after the program closes.
        Clipboard.SetDataObject(Dta, True)
    End Sub

    Private Sub SalvaDisegno(ByVal nf As String)
        Dim img As Bitmap
        Dim grafico As Graphics
        ' The image has AutoScrollMinSize, like the clipboard copy, so the whole drawing is saved.
        img = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        grafico = Graphics.FromImage(img)
        ' Finally releases the graphics and the bitmap even if Save fails, for example on a bad
        ' path.
        Try
            grafico.Clear(Color.White)

            Call Disegna(grafico, New PointF(0.0#, 0.0#))
            img.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            grafico.Dispose()
            img.Dispose()
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim grafico As Graphics
        Dim margin As Rectangle

        'Create variables for smaller calls to each PageSetting property
        grafico = e.Graphics
        margin = e.MarginBounds
        ' Margins are in hundredths of an inch; the origin is in millimetres.
        Disegna(e.Graphics, New PointF(CSng(margin.X * 25.4# / 100.0#), CSng(margin.Y * 25.4# / 100.0#)))
    End Sub

#End Region

#Region "Menu Scala Disegno"

    ''' <summary>
    ''' Each scale item follows the same order: set the scale, resize the scroll area, then repaint,
    ''' so the scrollbars and the drawing agree.
    ''' </summary>
    Private Sub tsm_20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_20.Click
        gs_scala = 50
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_50.Click
        gs_scala = 20
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_100.Click
        gs_scala = 10
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_200.Click
        gs_scala = 5
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_75.Click
        gs_scala = (40 / 3)
        ImpostaScala()
        foglio.Invalidate()
    End Sub

    Private Sub tsm_150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_150.Click
        gs_scala = (20 / 3)
        ImpostaScala()
        foglio.Invalidate()
    End Sub


#End Region

    ''' <summary>
    ''' Draws the sheet from orig [mm]: stratigraphy, water tables and the blow counts Ndp of the
    ''' test.
    ''' </summary>
    Private Sub Disegna(ByVal g As Graphics, ByVal orig As PointF)
        ' DisegnaModello returns the frame rectangles. The first one is where the Ndp blow counts
        ' are plotted.
        Dim rd() As Rectangle = DisegnaModello(g, orig, gs_zdp(gs_numdp - 1), "Ndp")
        DisegnaGraficoNdp2(gs_ndp, rd(0), g, Color.FromArgb(255, 0, 168, 168))
    End Sub

End Class

' Shows a scrollable sheet with the stratigraphic model and the test blow-count chart, drawn at a
' scale the user picks, and lets it be copied, saved as JPEG or printed. Every output goes through
' Disegna, so the screen, clipboard, file and printer all get the same drawing. The shared global
' gs_scala sets the scale: the menu handlers change it, ImpostaScala sizes the scroll area from
' it, and the paint handler shows the matching label. The copy and save paths use
' foglio.AutoScrollMinSize as the bitmap size, so ImpostaScala must already have run.
Imports Melsazo.UsrGrf
Imports OMC02
Imports OMC03
Imports OMC17
Imports MideVan.UsrGrf.UserGr01
Imports System.ComponentModel
Imports System.Math
Public Class ModelloSPT1

#Region "Funzioni relative agli stati Form 1 (CABINA)"
    Private Sub ModelloSPT1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ImpostaScala()
    End Sub
    Private Sub foglio_Paint1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        Dim p As Point
        Dim pdisp As PointF
        ' AutoScrollPosition is zero or negative once the sheet is scrolled, so the drawing origin
        ' moves up and left. For example, 96 px scrolled at 96 dpi gives -25.4 mm.
        p = foglio.AutoScrollPosition
        pdisp.X = p.X : pdisp.Y = p.Y
        ' converto p.X, p.Y dalla risoluzione schermo a quella "normale"
        pdisp.X = 25.4 * pdisp.X / (e.Graphics.DpiX) 'conversione in mm
        pdisp.Y = 25.4 * pdisp.Y / (e.Graphics.DpiY) 'conversione in mm
        Disegna(e.Graphics, pdisp)

        ' The label denominator is 1000 / gs_scala: 50 gives 1:20 and 20/3 gives 1:150.
        If gs_scala = 50 Then
            txt_scala.Text = "Scala 1 : 20"
        ElseIf gs_scala = 20 Then
            txt_scala.Text = "Scala 1 : 50"
        ElseIf gs_scala = 10 Then
            txt_scala.Text = "Scala 1 : 100"
        ElseIf gs_scala = 5 Then
            txt_scala.Text = "Scala 1 : 200"
        ElseIf gs_scala = 20 / 3 Then
            txt_scala.Text = "Scala 1 : 150"
        ElseIf gs_scala = 40 / 3 Then
            txt_scala.Text = "Scala 1 : 75"
        End If
    End Sub
    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub
    Private Sub ImpostaScala()
        Dim g As Graphics, W1, H1, H2 As Double
        '*****************************************************************
        ' Teoricamente W1 dovrebbe essere: "larghezza/altezza" del foglio reale 
        ' ed è indipendente dalla scala di visualizzazione.
        ' H1 è la massima distanza verticale fra due punti rappresentati sul foglio reale.
        ' ed è indipendente dalla scala di visualizzazione.
        ' H2 è la minima distanza verticale fra due punti rappresentati sul foglio reale.
        ' ed è indipendente dalla scala di visualizzazione.
        H2 = Min(gs_zspt(gs_numspt - 1) - gs_pascal, gs_quosup(0) - StratiAltezzaTotale())
        ' Adds an 80 mm margin to the elevation span times the scale. For example, a span of 10 at
        ' scale 10 gives 180 mm.
        H1 = 80 + (gs_quosup(0) - Math.Floor(StratoQuotaInferiore(gs_nrostr - 1, H2))) * gs_scala
        g = Me.CreateGraphics
        W1 = 1000.0
        ' Converts millimetres to screen pixels: 180 mm at 96 dpi gives about 680 px. The width
        ' stays fixed at 1000 px.
        H1 = (g.DpiY) * H1 / 25.4
        g.Dispose()
        foglio.AutoScrollMinSize = New Size(CInt(W1), CInt(H1))
    End Sub
    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub
    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*" ' Imposta le estensioni dei file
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
        Dim dr As DialogResult
        PrintDocument1.DocumentName = "IS GeoStrati - ModelloSPT"
        dr = PrintDialog1.ShowDialog()
        If dr = Windows.Forms.DialogResult.OK Then PrintDocument1.Print()
    End Sub
    Private Sub CopiaInAppunti()
        Dim bmp As Bitmap, dao As DataObject, g As Graphics, s As Size
        s = foglio.AutoScrollMinSize
        ' The bitmap takes the size of the scroll area, so the whole sheet is captured at origin
        ' 0, whatever the current scroll position.
        bmp = New Bitmap(s.Width, foglio.AutoScrollMinSize.Height)
        g = Graphics.FromImage(bmp)
        g.Clear(Color.White)

        Disegna(g, New PointF(0, 0)) : g.Dispose()
        ' The True argument keeps the image on the clipboard after the application exits.
        dao = New DataObject : dao.SetData(bmp.GetType, bmp) : Clipboard.SetDataObject(dao, True)

    End Sub
    Private Sub SalvaDisegno(ByVal nf As String)
        Dim bm As Bitmap, g As Graphics
        bm = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        g = Graphics.FromImage(bm)
        ' The graphics and bitmap are released even if Save throws, and the exception still
        ' reaches the caller.
        Try
            g.Clear(Color.White)
            Disegna(g, New PointF(0, 0))
            ' The file is written as JPEG whatever extension the user chose.
            bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            g.Dispose()
            bm.Dispose()
        End Try
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics, r As Rectangle
        g = e.Graphics
        r = e.MarginBounds
        ' MarginBounds is in hundredths of an inch, so multiplying by 0.254 gives millimetres. For
        ' example, a 100 margin becomes 25.4 mm. HasMorePages is never set, so output stays on one
        ' page.
        Disegna(e.Graphics, New PointF(r.X * 0.254F, r.Y * 0.254F))

    End Sub
#End Region
    Private Sub tsm_20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_20.Click
        ' Sets the scale first, then resizes the scroll area, then repaints, so the new paint sees
        ' the new size.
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

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub
    ''' <summary>
    ''' Draws the sheet from orig [mm]: stratigraphy, water tables and the blow counts of the test.
    ''' </summary>
    Private Sub Disegna(ByVal g As Graphics, ByVal orig As PointF)
        ' The first rectangle returned by the model drawing is the area where the blow-count chart
        ' is drawn.
        Dim rd() As Rectangle = DisegnaModello(g, orig, gs_zspt(gs_numspt - 1) - gs_pascal, "Nspt")
        DisegnaGraficoNspt(rd(0), g, Color.FromArgb(255, 148, 21, 232))
    End Sub

End Class

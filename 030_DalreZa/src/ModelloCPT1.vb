' Shows a cone penetration test as a scrollable drawing: the stratigraphy plus the cone resistance
' qc and, when gs_cpt_attfs is set, the sleeve friction fs plotted against depth. The same Disegna
' or DisegnaNoFs path draws to the screen, a clipboard or JPEG bitmap, and the printer; only the
' origin passed in changes. ImpostaScala must run whenever gs_scala changes, since the scroll
' height depends on it, and only then is the panel invalidated. Scale, depths and readings all
' come from shared gs_ globals.
Partial Public Class ModelloCPT1

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so the controls it rescales already exist.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub ModelloCPT1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The scroll area must be sized before the first paint, or the panel could not scroll to
        ' the deeper strata.
        ImpostaScala()
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        Dim ind As Point
        Dim orpag As PointF

        ' AutoScrollPosition is zero or negative once scrolled, so the derived origin moves the
        ' drawing up and left.
        ind = Me.foglio.AutoScrollPosition
        orpag = New PointF(ind.X, ind.Y)
        ' Pixels become millimetres as 25.4 mm per inch over the device DPI: scrolled by -192 px
        ' at 96 DPI gives -50.8 mm.
        orpag.X = 25.4 * orpag.X / e.Graphics.DpiX
        orpag.Y = 25.4 * orpag.Y / e.Graphics.DpiY
        If gs_cpt_attfs Then
            Disegna(e.Graphics, orpag)
        Else
            DisegnaNoFs(e.Graphics, orpag)
        End If

        'visualizza la scala  in alto a sinistra
        If gs_scala = 50 Then
            ' The ratio is 1000 / gs_scala: 1000 / 50 = 20 here, and 1000 / (20 / 3) = 150 further
            ' down.
            txt_scala.Text = "Scala 1 : 20"
        End If
        If gs_scala = 20 Then
            txt_scala.Text = "Scala 1 : 50"
        End If
        If gs_scala = 10 Then
            txt_scala.Text = "Scala 1 : 100"
        End If
        If gs_scala = 5 Then
            txt_scala.Text = "Scala 1 : 200"
        End If
        If gs_scala = 20 / 3 Then
            txt_scala.Text = "Scala 1 : 150"
        End If
        If gs_scala = 40 / 3 Then
            txt_scala.Text = "Scala 1 : 75"
        End If
    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    Private Sub ImpostaScala()
        Dim ht As Double
        Dim lt As Double
        Dim zmax As Double
        Dim g As Graphics

        'definisce la massima quota raggiunta dalla prova CPT
        zmax = Math.Min(gs_zcpt(gs_numcpt - 1), gs_quosup(0) - StratiAltezzaTotale())

        ' Height in mm is an 80 mm margin plus the drop to the floored base times gs_scala: top
        ' 100, base 85.3 floored to 85, scale 20 gives 80 + 15 * 20 = 380 mm.
        ht = 80 + (gs_quosup(0) - Math.Floor(StratoQuotaInferiore(gs_nrostr - 1, zmax))) * gs_scala
        lt = 1000

        'rapporto tra pixel e millimetri
        g = Me.CreateGraphics()
        ' Only the height is converted to pixels: 380 mm at 96 DPI is about 1436 px. The width
        ' stays a fixed 1000.
        ht = g.DpiY * ht / 25.4
        g.Dispose()

        Me.foglio.AutoScrollMinSize = New System.Drawing.Size(lt, ht)
    End Sub

    Private Sub DisegnaGraficoqc(ByVal qc() As Double, ByVal rd As Rectangle, ByVal g As Graphics)
        Dim qcmx As Double
        Dim npl, i, j As Integer
        Dim riga As Pen
        Dim tr_scar_qc As Single
        Dim tr_scar_z As Single
        Dim fnt As Font
        Dim tacca As Single
        Dim val As String
        Dim drawFormat As StringFormat
        Dim oriz As PointF

        'Disegna il grafico della resistenza alla punta qc in corrispondenza dei dati input cpt

        'calcola il valore numerico della resistenza di punta massima presente nella prova
        'in MPa

        qcmx = gs_qc(0) * umis_tens_moltMPa
        For i = 1 To gs_numcpt - 1
            If gs_qc(i) * umis_tens_moltMPa > qcmx Then
                qcmx = gs_qc(i) * umis_tens_moltMPa
            End If
        Next

        ' A maximum of zero or less would make the horizontal factor below divide by zero, so
        ' nothing is drawn.
        If qcmx <= 0 Then
            Return
        End If

        'trasferisce in scala grafica la resistenza di punta 
        tr_scar_qc = rd.Width / qcmx

        'trasferisce in scala grafica la scala geometrica
        tr_scar_z = gs_scala

        riga = New Pen(Color.FromArgb(255, 148, 21, 232), 0.5F)
        ' Joins consecutive readings, giving gs_numcpt - 1 segments; with one reading nothing is
        ' drawn. A point at depth z lands at rd.Top - z * gs_scala, so negative z values plot
        ' below the box top.
        For i = 0 To gs_numcpt - 2

            g.DrawLine(riga, rd.Left + CSng(qc(i) * umis_tens_moltMPa) * tr_scar_qc, rd.Top - CSng(gs_zcpt(i)) * tr_scar_z, rd.Left + CSng(qc(i + 1) * umis_tens_moltMPa) * tr_scar_qc, rd.Top - CSng(gs_zcpt(i + 1)) * tr_scar_z)

        Next i
        riga.Dispose()

        tacca = TrovaTacca(qcmx)

        ' calcolo del numero di tacche da riportare sull'asse qc
        npl = Math.Floor(qcmx / tacca)

        ' limitazione del numero di tacche da riportare sull'asse qc
        npl = Math.Min(npl, 4)

        riga = New Pen(Color.Black, 0.1F)
        drawFormat = New StringFormat()
        drawFormat.Alignment = StringAlignment.Center
        drawFormat.LineAlignment = StringAlignment.Near
        ' The font size is in world units at one ninth of the box width, so labels scale with the
        ' box and the page unit.
        fnt = New Font("Times new roman", Convert.ToSingle(rd.Width * 1 / 9), FontStyle.Regular, GraphicsUnit.World)
        For j = 1 To npl
            ' Grid lines start one eighth of the width below the top, leaving the band above for
            ' the centred labels.
            g.DrawLine(riga, rd.Left + j * tacca * tr_scar_qc, rd.Top + rd.Width / 8.0F, rd.Left + j * tacca * tr_scar_qc, rd.Bottom)
            oriz = New PointF(rd.Left + j * tacca * tr_scar_qc, rd.Top + rd.Width * 1 / 64)
            ' A label is skipped when its line lies within 1/40 of the width of the right edge,
            ' where it would run past the box.
            If rd.Right - oriz.X > rd.Width * 1 / 40 Then
                val = (j * tacca).ToString()
                g.DrawString(val, fnt, Brushes.DarkBlue, oriz, drawFormat)
            End If


        Next j
        riga.Dispose()
        fnt.Dispose()
        drawFormat.Dispose()

    End Sub

    Private Sub DisegnaGraficofs(ByVal fs() As Double, ByVal rd As Rectangle, ByVal g As Graphics)
        Dim fsmx As Double
        Dim npl, i, j As Integer
        Dim riga As Pen
        Dim tr_scar_fs As Single
        Dim tr_scar_z As Single
        Dim fnt As Font
        Dim tacca As Single
        Dim val As String
        Dim drawFormat As StringFormat
        Dim oriz As PointF

        'Disegna il grafico della resistenza laterale fs in corrispondenza dei dati input cpt

        'calcola il valore numerico della resistenza laterale massima presente nella prova
        'in MPa

        fsmx = gs_fs(0) * umis_tens_moltMPa
        ' As for qc, the maximum comes from the global gs_fs rather than the fs argument.
        For i = 1 To gs_numcpt - 1
            If gs_fs(i) * umis_tens_moltMPa > fsmx Then
                fsmx = gs_fs(i) * umis_tens_moltMPa
            End If
        Next

        If fsmx <= 0 Then
            Return
        End If

        'trasferisce in scala grafica la resistenza laterale fs
        tr_scar_fs = rd.Width / fsmx

        'trasferisce in scala grafica la scala geometrica
        tr_scar_z = gs_scala

        riga = New Pen(Color.FromArgb(255, 240, 21, 240), 0.5F)
        For i = 0 To gs_numcpt - 2

            g.DrawLine(riga, rd.Left + CSng(fs(i) * umis_tens_moltMPa) * tr_scar_fs, rd.Top - CSng(gs_zcpt(i)) * tr_scar_z, rd.Left + CSng(fs(i + 1) * umis_tens_moltMPa) * tr_scar_fs, rd.Top - CSng(gs_zcpt(i + 1)) * tr_scar_z)

        Next i
        riga.Dispose()

        tacca = TrovaTacca(fsmx)

        ' calcolo del numero di tacche da riportare sull'asse fs
        npl = Math.Floor(fsmx / tacca)

        ' limitazione del numero di tacche da riportare sull'asse fs
        npl = Math.Min(npl, 10)

        riga = New Pen(Color.Black, 0.1F)
        drawFormat = New StringFormat()
        drawFormat.Alignment = StringAlignment.Center
        drawFormat.LineAlignment = StringAlignment.Near
        fnt = New Font("Times new roman", Convert.ToSingle(rd.Width * 1 / 9), FontStyle.Regular, GraphicsUnit.World)
        For j = 1 To npl
            g.DrawLine(riga, rd.Left + j * tacca * tr_scar_fs, rd.Top + rd.Width / 8.0F, rd.Left + j * tacca * tr_scar_fs, rd.Bottom)
            oriz = New PointF(rd.Left + j * tacca * tr_scar_fs, rd.Top + rd.Width * 1 / 64)
            If rd.Right - oriz.X > rd.Width * 1 / 40 Then
                val = (j * tacca).ToString()
                g.DrawString(val, fnt, Brushes.DarkBlue, oriz, drawFormat)
            End If
        Next j
        riga.Dispose()
        fnt.Dispose()
        drawFormat.Dispose()

    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        Me.SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        Me.SaveFileDialog1.FilterIndex = 1
        Me.SaveFileDialog1.DefaultExt = "jpg"
        ' The name pattern is prefilled, and DefaultExt adds .jpg when the typed name has none.
        Me.SaveFileDialog1.FileName = "*.jpg"

        If Me.SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SalvaDisegno(Me.SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        Me.PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        Me.PrintDocument1.DocumentName = "IS GeoStrati - ModelloCPT"
        If Me.PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()
        Dim z As Size = Me.foglio.AutoScrollMinSize
        ' The bitmap takes the full scroll area in pixels, and the drawing starts at origin (0, 0)
        ' whatever the current scroll position.
        Dim immagine As New Bitmap(z.Width, Me.foglio.AutoScrollMinSize.Height)
        Dim imgGrafica As Graphics
        Dim dataObj As DataObject

        imgGrafica = Graphics.FromImage(immagine)
        imgGrafica.Clear(Color.White)

        If gs_cpt_attfs Then
            Disegna(imgGrafica, New PointF(0, 0))
        Else
            DisegnaNoFs(imgGrafica, New PointF(0, 0))
        End If
        imgGrafica.Dispose()

        dataObj = New DataObject()
        dataObj.SetData(immagine.[GetType](), immagine)
        ' Passing True keeps the image on the clipboard after the application exits.
        Clipboard.SetDataObject(dataObj, True)
    End Sub

    Private Sub SalvaDisegno(ByVal nf As String)
        ' Like the clipboard copy, the whole scroll area is saved, starting from the top of the
        ' drawing.
        Dim immagine As New Bitmap(Me.foglio.AutoScrollMinSize.Width, Me.foglio.AutoScrollMinSize.Height)
        Dim imgGrafica As Graphics

        imgGrafica = Graphics.FromImage(immagine)
        imgGrafica.Clear(Color.White)
        If gs_cpt_attfs Then
            Disegna(imgGrafica, New PointF(0, 0))
        Else
            DisegnaNoFs(imgGrafica, New PointF(0, 0))
        End If
        imgGrafica.Dispose()
        immagine.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        immagine.Dispose()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim imgGrafica As Graphics
        Dim rec As Rectangle

        imgGrafica = e.Graphics
        ' MarginBounds is in hundredths of an inch, and the origin below turns it into
        ' millimetres: 100 becomes 25.4 mm.
        rec = e.MarginBounds

        If gs_cpt_attfs Then
            Disegna(e.Graphics, New PointF(rec.X * 25.4F / 100, rec.Y * 25.4F / 100))
        Else
            DisegnaNoFs(e.Graphics, New PointF(rec.X * 25.4F / 100, rec.Y * 25.4F / 100))

        End If
    End Sub

    ''' <summary>
    ''' Each scale item sets gs_scala to 1000 over the ratio in its name, then resizes the scroll
    ''' area and repaints.
    ''' </summary>
    Private Sub tsm_20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_20.Click
        gs_scala = 50
        ImpostaScala()
        Me.foglio.Invalidate()
    End Sub

    Private Sub tsm_50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_50.Click
        gs_scala = 20
        ImpostaScala()
        Me.foglio.Invalidate()
    End Sub

    Private Sub tsm_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_100.Click
        gs_scala = 10
        ImpostaScala()
        Me.foglio.Invalidate()
    End Sub

    Private Sub tsm_200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_200.Click
        gs_scala = 5
        ImpostaScala()
        Me.foglio.Invalidate()
    End Sub
    Private Sub tsm_150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_150.Click
        gs_scala = 20 / 3
        ImpostaScala()
        Me.foglio.Invalidate()
    End Sub
    Private Sub tsm_75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_75.Click
        gs_scala = 40 / 3
        ImpostaScala()
        Me.foglio.Invalidate()
    End Sub
    ''' <summary>
    ''' Draws the sheet from orig [mm]: stratigraphy, water tables, cone resistance qc and sleeve
    ''' friction fs of the test.
    ''' </summary>
    Private Sub Disegna(ByVal g As Graphics, ByVal orig As PointF)
        ' DisegnaModello gives back one rectangle per axis title, in order: rd(0) holds qc and
        ' rd(1) holds fs. The last reading depth sets how deep it draws.
        Dim rd() As Rectangle = DisegnaModello(g, orig, gs_zcpt(gs_numcpt - 1), "qc " & umis_tens_scritta, "fs " & umis_tens_scritta)
        DisegnaGraficoqc(gs_qc, rd(0), g)
        DisegnaGraficofs(gs_fs, rd(1), g)
    End Sub

    ''' <summary>
    ''' As Disegna, for a test without sleeve friction (gs_cpt_attfs off): qc only.
    ''' </summary>
    Private Sub DisegnaNoFs(ByVal g As Graphics, ByVal orig As PointF)
        ' With only the qc title passed, rd has just the qc rectangle.
        Dim rd() As Rectangle = DisegnaModello(g, orig, gs_zcpt(gs_numcpt - 1), "qc " & umis_tens_scritta)
        DisegnaGraficoqc(gs_qc, rd(0), g)
    End Sub

End Class

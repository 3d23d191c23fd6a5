' Shows a scrollable summary table of relative density results for a D.P. test, and lets the user
' copy it to the clipboard, save it as a JPEG or print it. One routine, Disegna, lays out and
' draws the whole table into whatever rectangle it is given. The on-screen panel, the saved bitmap
' and the printed page therefore share one layout, each scaled to its own height. Row data comes
' from the shared arrays gs_risz and gs_risdp_dr, which hold gs_numris rows. The panel's scroll
' size is set from gs_numris on Load, and the copy routine builds a two-column text table from the
' same arrays.
Imports System
Imports System.Drawing
Imports MideVan.WGui
Imports MideVan.AppAppunti

Public Class RiepilogoDP

    ''' <summary>
    ''' ScalaFontDpi runs after InitializeComponent, so the controls it is given already exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        ScalaFontDpi(Me, 96)
    End Sub

    Private Sub RiepilogoDP_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        ' The virtual sheet is 450 pixels wide and 300 pixels tall, plus 30 pixels per result row,
        ' so 10 rows give 600. Disegna spreads the rows over whatever height it receives, so this
        ' sets both the scroll range and the on-screen row height.
        foglio.AutoScrollMinSize = New Size(450, 300 + 30 * gs_numris)

    End Sub

    Private Sub foglio_Paint(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles foglio.Paint

        Dim rect As Rectangle

        ' AutoScrollPosition is negative once the panel is scrolled, so starting the drawing
        ' rectangle there shifts the whole table up or left. Its size is the full virtual sheet,
        ' not the visible area.
        rect = New Rectangle(foglio.AutoScrollPosition, _
                             foglio.AutoScrollMinSize)

        Disegna(e.Graphics, rect)
    End Sub

    Private Sub foglio_Resize(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()

    End Sub

    ''' <summary>
    ''' Draws the title band, five column headers and one row per result into rf, placing everything
    ''' relative to rf so the same code serves screen, bitmap and printer. The fifth column merges
    ''' consecutive rows of the same layer into one cell that shows their mean.
    ''' </summary>
    Private Sub Disegna(ByVal g As Graphics, ByVal rf As System.Drawing.Rectangle)

        Dim diffy, ybase As Integer
        Dim hu As Integer
        Dim lg As Integer

        ' With no results, the title band takes a third of the height and there is no margin or
        ' row height. Otherwise the header bands are 100 pixels, the bottom margin hu is 10 and
        ' the rest is split evenly: a 600-pixel sheet with 10 rows gives Int((600 - 200 - 30) /
        ' 10) = 37 pixels per row.
        If gs_numris <= 0 Then
            ybase = rf.Height / 3
            hu = 0
            diffy = 0
            'non ci sono dati
        Else
            ybase = 100
            hu = ybase / 10
            diffy = Int((rf.Height - 2 * ybase - 3 * hu) / gs_numris)
        End If


        Dim mybrushDse As Brush = New SolidBrush(Color.DarkBlue)
        Dim mypenDse As New Pen(Color.DarkBlue)
        Dim appoggioNMQ() As Double
        Dim appoggioNMQ1 As Integer
        Dim appoggioP() As Double
        Dim appoggioP1 As Integer
        Dim appoggioNdp() As Double
        Dim appoggioUc() As Integer

        ' The title band is inset 10 pixels from the top-left corner and narrowed by 2 * hu, so
        ' with results on a 450-wide sheet it is 430 wide.
        Dim rectsul As Rectangle = New Rectangle( _
        (rf.X + 10), (rf.Y + 10), (rf.Width - 2 * hu), ybase)

        ' Column widths come from the title width. The first column takes a sixth, and each of the
        ' next three takes a quarter of what remains, rounded to Integer. The fifth stretches to
        ' the title's right edge and absorbs any rounding. For 430 this gives 72, then 90, 90, 90
        ' (89.5 rounds to even) and 88.
        Dim rectRisG1 As Rectangle = New Rectangle( _
        (rectsul.X), (rectsul.Bottom + 10), (rectsul.Width / 6), ybase)
        Dim rectRisG2 As Rectangle = New Rectangle( _
        (rectRisG1.Right), rectRisG1.Top, ((rectsul.Width - rectRisG1.Width) / 4), rectRisG1.Height)
        Dim rectRisG3 As Rectangle = New Rectangle( _
        (rectRisG2.Right), rectRisG1.Top, ((rectsul.Width - rectRisG1.Width) / 4), rectRisG1.Height)
        Dim rectRisG4 As Rectangle = New Rectangle( _
        (rectRisG3.Right), rectRisG1.Top, ((rectsul.Width - rectRisG1.Width) / 4), rectRisG1.Height)
        Dim rectRisG5 As Rectangle = New Rectangle( _
        (rectRisG4.Right), rectRisG1.Top, (rectsul.Right - rectRisG4.Right), rectRisG1.Height)
        ' Each data column runs from the bottom of its header down to hu above the bottom of rf.
        Dim rectgrid1 As Rectangle = New Rectangle( _
        rectRisG1.X, rectRisG1.Bottom, rectRisG1.Width, (rf.Bottom - hu - rectRisG1.Bottom))
        Dim rectgridq As Rectangle = New Rectangle( _
        rectRisG2.X, rectRisG2.Bottom, rectRisG2.Width, (rf.Bottom - hu - rectRisG2.Bottom))
        Dim rectridp As Rectangle = New Rectangle( _
        rectRisG3.X, rectRisG3.Bottom, rectRisG3.Width, (rf.Bottom - hu - rectRisG3.Bottom))
        Dim rectgfid As Rectangle = New Rectangle( _
        rectRisG4.X, rectRisG4.Bottom, rectRisG4.Width, (rf.Bottom - hu - rectRisG4.Bottom))
        Dim rectgFiI As Rectangle = New Rectangle( _
        rectRisG5.X, rectRisG5.Bottom, rectRisG5.Width, (rf.Bottom - hu - rectRisG5.Bottom))

        Dim strFormat2 As StringFormat = New StringFormat(StringFormatFlags.LineLimit)
        Dim myPenRect As Pen = New Pen(System.Drawing.Color.Black, 1)
        Dim brushP1 As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(rectsul, _
        Color.FromArgb(255, 137, 172, 228), _
        Color.White, _
        System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brushP1, rectsul)
        brushP1.Dispose()
        ' Font sizes follow the band heights in pixels, so text scales with the layout; 100 / 5.5
        ' gives about 18.2 pixels for the title.
        Dim fo As Font = New Font("Times new roman", CType(rectsul.Height / 5.5, Single), FontStyle.Regular, GraphicsUnit.Pixel)
        strFormat2.Alignment = StringAlignment.Center
        strFormat2.LineAlignment = StringAlignment.Center
        Dim cf As RectangleF = New RectangleF(rectsul.X, rectsul.Y, rectsul.Width, rectsul.Height)
        g.DrawString("Risultati Densità Relativa per la prova D.P. [%]", fo, mybrushDse, cf, strFormat2)
        fo.Dispose()
        g.DrawRectangle(myPenRect, rectsul)

        'disegna riquadri risultati

        fo = New Font("Times new roman", CType(rectRisG1.Height / 6.5, Single), FontStyle.Regular, GraphicsUnit.Pixel)
        myPenRect.Dispose()
        myPenRect = New Pen(System.Drawing.Color.Black, 1)

        ' cf still holds the title band here, so the demo notice sits along the bottom of the
        ' title. The alignment is reset to centered right afterwards because the header cells rely
        ' on it.
        If g_dp.DemoAttiva Then
            strFormat2.Alignment = StringAlignment.Center
            strFormat2.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fo, Brushes.Red, cf, strFormat2)
        End If

        strFormat2.Alignment = StringAlignment.Center
        strFormat2.LineAlignment = StringAlignment.Center
        cf = New RectangleF(rectRisG1.X, rectRisG1.Y, rectRisG1.Width, rectRisG1.Height)
        g.DrawString("Quote", fo, mybrushDse, cf, strFormat2)
        g.DrawRectangle(myPenRect, rectRisG1)
        ''sOK1
        cf = New RectangleF(rectRisG2.X, rectRisG2.Y, rectRisG2.Width, rectRisG2.Height)
        g.DrawString("Ndp", fo, mybrushDse, cf, strFormat2)
        g.DrawRectangle(myPenRect, rectRisG2)
        ''sOK1
        cf = New RectangleF(rectRisG3.X, rectRisG3.Y, rectRisG3.Width, rectRisG3.Height)
        g.DrawString("Uc", fo, mybrushDse, cf, strFormat2)
        g.DrawRectangle(myPenRect, rectRisG3)
        ''sOK1
        cf = New RectangleF(rectRisG4.X, rectRisG4.Y, rectRisG4.Width, rectRisG4.Height)
        ' The fourth header names the probe type. For any other gs_pundp value, the cell gets only
        ' its border.
        If gs_pundp = TipoDP.dph Then
            g.DrawString("DPH", fo, mybrushDse, cf, strFormat2)
        ElseIf gs_pundp = TipoDP.dpl Then
            g.DrawString("DPL", fo, mybrushDse, cf, strFormat2)
        End If
        g.DrawRectangle(myPenRect, rectRisG4)
        ''sOKQ2
        cf = New RectangleF(rectRisG5.X, rectRisG5.Y, rectRisG5.Width, rectRisG5.Height)
        g.DrawString("Media strato", fo, mybrushDse, cf, strFormat2)
        g.DrawRectangle(myPenRect, rectRisG5)

        'disegna risultati

        If gs_numris <= 0 Then
            cf = New RectangleF(rectRisG1.X, rectRisG1.Bottom, rectsul.Width, 200)
            g.DrawString("Calcoli non eseguiti", fo, Brushes.Red, cf, strFormat2)
            g.DrawRectangle(myPenRect, Rectangle.Round(cf))

            fo.Dispose()
            mybrushDse.Dispose()
            mypenDse.Dispose()
            myPenRect.Dispose()
            strFormat2.Dispose()
            Exit Sub
        End If

        fo.Dispose()
        ' Row text uses a fixed 15-pixel font, independent of the row height diffy.
        fo = New Font("Times new roman", CType(15, Single), FontStyle.Regular, GraphicsUnit.Pixel)
        brushP1 = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        strFormat2.Alignment = StringAlignment.Center
        strFormat2.LineAlignment = StringAlignment.Center

        ' Each result row sits at Top + lg * diffy. Odd rows are shaded first, so the fill does
        ' not cover the text and border drawn after it.
        For lg = 0 To gs_numris - 1

            cf = New RectangleF(rectgrid1.Left, rectgrid1.Top + lg * diffy, rectgrid1.Width, diffy)
            If lg Mod 2 <> 0 Then
                g.FillRectangle(brushP1, cf)
            End If

            g.DrawString(String.Format("{0:N2}", gs_risz(lg)), fo, mybrushDse, cf, strFormat2)
            g.DrawRectangle(myPenRect, Rectangle.Round(cf))
        Next

        ' ReDim gives upper bound gs_numris, one slot more than there are rows. CalcNdpQuota is
        ' called with each row's depth and that row's slots in appoggioNdp and appoggioUc. The
        ' second and third columns then print what those slots hold.
        ReDim appoggioNdp(gs_numris)
        ReDim appoggioUc(gs_numris)

        brushP1.Dispose()
        brushP1 = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For lg = 0 To gs_numris - 1
            cf = New RectangleF(rectgridq.Left, rectgridq.Top + lg * diffy, rectgridq.Width, diffy)
            If lg Mod 2 <> 0 Then
                g.FillRectangle(brushP1, cf)
            End If

            CalcNdpQuota(gs_risz(lg), appoggioNdp(lg), appoggioUc(lg))

            g.DrawString(String.Format("{0:N2}", appoggioNdp(lg)), fo, mybrushDse, cf, strFormat2)
            g.DrawRectangle(myPenRect, Rectangle.Round(cf))
        Next

        brushP1.Dispose()
        brushP1 = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For lg = 0 To gs_numris - 1
            cf = New RectangleF(rectridp.Left, rectridp.Top + lg * diffy, rectridp.Width, diffy)
            If lg Mod 2 <> 0 Then
                g.FillRectangle(brushP1, cf)
            End If

            ' appoggioUc is an Integer array, so the N2 format always shows two zero decimals.
            g.DrawString(String.Format("{0:N2}", appoggioUc(lg)), fo, mybrushDse, cf, strFormat2)
            g.DrawRectangle(myPenRect, Rectangle.Round(cf))
        Next

        brushP1.Dispose()
        brushP1 = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        For lg = 0 To gs_numris - 1
            cf = New RectangleF(rectgfid.Left, rectgfid.Top + lg * diffy, rectgfid.Width, diffy)
            If lg Mod 2 <> 0 Then
                g.FillRectangle(brushP1, cf)
            End If

            ' The fourth column shows each row's relative density, rounded to whole numbers by N0.
            g.DrawString(String.Format("{0:N0}", gs_risdp_dr(lg)), fo, mybrushDse, cf, strFormat2)
            g.DrawRectangle(myPenRect, Rectangle.Round(cf))
        Next

        'calcola media strati
        Dim strato() As Integer
        ' These per-layer accumulators are indexed by the layer number StratoQuota returns, and
        ' each array is sized gs_nrostr + 1. appoggioNMQ sums a layer's positive values, strato
        ' counts those positive rows, and nris counts all of the layer's rows.
        Dim nris() As Integer
        ReDim strato(gs_nrostr)
        ReDim nris(gs_nrostr)

        ReDim appoggioP(gs_numris)
        ReDim appoggioNMQ(gs_nrostr)
        For lg = 0 To gs_nrostr - 1
            appoggioNMQ(lg) = 0
            strato(lg) = 0
            If lg <= UBound(appoggioNdp) Then appoggioNdp(lg) = 0
            appoggioNMQ1 = 0
        Next

        brushP1.Dispose()
        brushP1 = New SolidBrush(Color.FromArgb(255, 255, 220, 210))

        ' Rows are grouped by consecutive layer index. appoggioP1 is the layer being accumulated,
        ' and appoggioNMQ1 is the number of rows already closed off. A finished group's cell
        ' therefore starts at (appoggioNMQ1 - nris) * diffy and is nris rows tall. For example,
        ' layers 0, 0, 1 with values 40, 0, 60 give a two-row cell showing 40 and, below it, a
        ' one-row cell showing 60.
        For lg = 0 To gs_numris - 1
            appoggioP(lg) = StratoQuota(gs_risz(lg))
            ' The first row opens the layer that StratoQuota returns for it.
            If lg = 0 Then
                appoggioP1 = appoggioP(lg)
                If gs_risdp_dr(lg) > 0 Then
                    appoggioNMQ(appoggioP1) = appoggioNMQ(appoggioP1) + gs_risdp_dr(lg)
                    strato(appoggioP1) = strato(appoggioP1) + 1
                End If
                nris(appoggioP1) = nris(appoggioP1) + 1
            Else
                ' A change of layer closes the previous group: its merged cell is drawn, shaded
                ' when the layer number is odd. Only after that does appoggioP1 move to the new
                ' layer, so the current row counts toward the new group.
                If appoggioP(lg) <> appoggioP1 Then
                    appoggioNMQ1 = appoggioNMQ1 + nris(appoggioP1)
                    cf = New RectangleF(rectgFiI.Left, rectgFiI.Top + (appoggioNMQ1 - nris(appoggioP1)) * diffy, rectgFiI.Width, diffy * nris(appoggioP1))
                    If appoggioP1 Mod 2 <> 0 Then
                        g.FillRectangle(brushP1, cf)
                    End If
                    ' A nonzero sum means at least one positive value was added, so strato is
                    ' nonzero and the divisor is never zero. A layer with no positive values shows
                    ' 0.
                    If appoggioNMQ(appoggioP1) <> 0 Then
                        g.DrawString(String.Format("{0:N0}", appoggioNMQ(appoggioP1) / strato(appoggioP1)), fo, mybrushDse, cf, strFormat2)
                    Else
                        g.DrawString(CStr(0), fo, mybrushDse, cf, strFormat2)
                    End If
                    g.DrawRectangle(myPenRect, Rectangle.Round(cf))
                    appoggioP1 = appoggioP(lg)
                End If
                If gs_risdp_dr(lg) > 0 Then
                    appoggioNMQ(appoggioP1) = appoggioNMQ(appoggioP1) + gs_risdp_dr(lg)
                    strato(appoggioP1) = strato(appoggioP1) + 1
                End If

                nris(appoggioP1) = nris(appoggioP1) + 1
            End If

            ' The last row has no later layer change to close its group, so the final merged cell
            ' is drawn here, after that row has been counted.
            If lg = gs_numris - 1 Then
                appoggioNMQ1 = appoggioNMQ1 + nris(appoggioP1)
                cf = New RectangleF(rectgFiI.Left, rectgFiI.Top + (appoggioNMQ1 - nris(appoggioP1)) * diffy, rectgFiI.Width, diffy * nris(appoggioP1))
                If appoggioP1 Mod 2 <> 0 Then
                    g.FillRectangle(brushP1, cf)
                End If
                If appoggioNMQ(appoggioP1) <> 0 Then
                    g.DrawString(String.Format("{0:N0}", appoggioNMQ(appoggioP1) / strato(appoggioP1)), fo, mybrushDse, cf, strFormat2)
                Else
                    g.DrawString(CStr(0), fo, mybrushDse, cf, strFormat2)
                End If
                g.DrawRectangle(myPenRect, Rectangle.Round(cf))
            End If

        Next


        brushP1.Dispose()
        mybrushDse.Dispose()
        mypenDse.Dispose()
        myPenRect.Dispose()
        fo.Dispose()
        strFormat2.Dispose()
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        'copia il testo in appunti
        CopiaInAppuntiDr()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            SalvaDisegnoDr(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        ' The name is set before printing. This form's PrintPage handler draws the table whatever
        ' the name is.
        PrintDocument1.DocumentName = "IS GeoStrati - Dr"
        If PrintDialog1.ShowDialog() = DialogResult.OK Then

            PrintDocument1.Print()

        End If
    End Sub

    ''' <summary>
    ''' Builds a text grid of gs_numris + 2 rows by 2 columns; 3 results give a 5 x 2 array. Row 0
    ''' holds the title with an empty second cell, and row 1 holds the headers. Each following row
    ''' holds one result's depth and relative density, converted implicitly to strings. The grid is
    ''' then handed to CSVCopia2.
    ''' </summary>
    Private Sub CopiaInAppuntiDr()
        Dim rdp As Integer
        Dim stringa(,) As String
        Dim lg As Integer
        Dim rf As Integer
        '
        If gs_numris = 0 Then
            ReDim stringa(0, 0)

            stringa(0, 0) = "Calcoli non eseguiti."
            CSVCopia2(stringa)
            Exit Sub
        End If


        rf = gs_numris + 2    'righe
        rdp = 2    'colonne
        ReDim stringa(rf - 1, rdp - 1)

        stringa(0, 0) = "Risultati Densita' Relativa per la prova D.P. [%]"
        For lg = 1 To rdp - 1
            stringa(0, lg) = ""
        Next

        stringa(1, 0) = "Quota [m]"
        For lg = 2 To rf - 1
            stringa(lg, 0) = gs_risz(lg - 2)
        Next

        Dim rg = 1

        If gs_pundp = TipoDP.dph Then
            stringa(1, rg) = "DPH"
        ElseIf gs_pundp = TipoDP.dpl Then
            stringa(1, rg) = "DPL"
        End If
        For lg = 2 To rf - 1
            stringa(lg, rg) = gs_risdp_dr(lg - 2)
        Next
        rg = rg + 1

        CSVCopia2(stringa)

    End Sub
    ''' <summary>
    ''' Renders the table onto a white bitmap the size of the virtual sheet and writes it as a JPEG.
    ''' Drawing starts at the origin, so the image does not depend on the current scroll position.
    ''' The Finally block frees the bitmap and its Graphics even when Save throws.
    ''' </summary>
    Private Sub SalvaDisegnoDr(ByVal nf As String)
        Dim bitmap1 As Bitmap
        Dim graphics1 As System.Drawing.Graphics
        Dim rfoglio As Rectangle

        rfoglio = New Rectangle( _
             0, 0, _
             foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        bitmap1 = New System.Drawing.Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        graphics1 = System.Drawing.Graphics.FromImage(bitmap1)
        Try
            graphics1.Clear(Color.White)
            Me.Disegna(graphics1, rfoglio)
            bitmap1.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            graphics1.Dispose()
            bitmap1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Lays the table out in the page's margin bounds, so row height comes from the printable
    ''' height rather than from the scroll size. Nothing sets HasMorePages, so the output is a
    ''' single page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        'trasferisce su stampante

        Dim g As Graphics = e.Graphics
        Dim f As System.Drawing.Rectangle = e.MarginBounds

        Disegna(e.Graphics, f)

    End Sub


End Class

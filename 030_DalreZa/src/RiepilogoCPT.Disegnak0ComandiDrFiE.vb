' Renders the CPT at-rest earth pressure coefficient summary as a GDI+ table and supplies the
' toolbar actions for the relative density, friction angle and deformation modulus summary pages.
' Disegnak0 reads the shared results (gs_numris, gs_risz and the per-method result arrays) and
' lays out a title band, a header row and one row per computed depth. The copy handlers turn the
' same globals into a two-dimensional string grid for AppAppunti.CSVCopia2. The save handlers
' render the matching drawing into an off-screen bitmap and write it as JPEG. The print handlers
' share PrintDocument1 and only change its job name.
Imports MideVan

Partial Public Class RiepilogoCpt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws into rf on g: a title band r0, four header cells r1–r4 and four data columns r5–r8
    ''' below them (depth, scaled qc, per-depth coefficient, per-layer average). It returns early
    ''' with a red notice when there are no results, and disposes every pen, brush, font and format
    ''' it creates.
    ''' </summary>
    Private Sub Disegnak0(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim fb As Brush
        Dim sb As Brush
        Dim ybase As Integer
        Dim diffy As Integer
        Dim dy As Integer
        ' Row height diffy shares out what is left after the title, the header and margins. For
        ' example, with rf.Height = 1000 and 20 results: ybase = 100, dy = 10 and diffy =
        ' Floor((1000 - 200 - 30) / 20) = 38 pixels. With no results there are no rows, so the
        ' bands are simply a third of the height.
        If (gs_numris <= 0) Then
            ybase = rf.Height / 3
            dy = 0
            diffy = 0
        Else
            ybase = 100
            dy = ybase / 10
            diffy = Math.Floor((rf.Height - 2 * ybase - 3 * dy) / gs_numris)
        End If


        sb = New SolidBrush(Color.DarkBlue)
        Dim pn As New Pen(Color.DarkBlue)
        Dim f As Font
        Dim i As Integer

        Dim quote(), qc(), rapq(), dr1() As Double
        Dim strati(), jstr() As Integer
        Dim ks, conta As Integer
        Dim lpn As Pen

        'devo disegnare un rettangolo 
        Dim r0 As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 2 * dy, ybase)
        ' The depth column takes a fifth of the title width and the two middle columns a third of
        ' the rest each, with rounding on Integer assignment; r4 takes whatever remains, so the
        ' row always ends at r0.Right. For example, width 1000 gives 200, 267, 267 and 266.
        Dim r1 As Rectangle = New Rectangle(r0.X, r0.Bottom + 10, r0.Width / 5, ybase)
        Dim r2 As Rectangle = New Rectangle(r1.Right, r1.Top, (r0.Width - r1.Width) / 3, r1.Height)
        Dim r3 As Rectangle = New Rectangle(r2.Right, r1.Top, (r0.Width - r1.Width) / 3, r1.Height)
        Dim r4 As Rectangle = New Rectangle(r3.Right, r1.Top, r0.Right - r3.Right, r1.Height)

        ' The data columns run from under the header down to dy above the bottom of rf.
        Dim r5 As Rectangle = New Rectangle(r1.X, r1.Bottom, r1.Width, rf.Bottom - dy - r1.Bottom)
        Dim r6 As Rectangle = New Rectangle(r2.X, r2.Bottom, r2.Width, rf.Bottom - dy - r2.Bottom)
        Dim r7 As Rectangle = New Rectangle(r3.X, r3.Bottom, r3.Width, rf.Bottom - dy - r3.Bottom)
        Dim r8 As Rectangle = New Rectangle(r4.X, r4.Bottom, r4.Width, rf.Bottom - dy - r4.Bottom)
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        Dim rectF As RectangleF



        lpn = New Pen(Color.Black, 1.0!)

        'preparo il rettangolo per il titolo
        fb = New Drawing2D.LinearGradientBrush(r0, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(fb, r0)
        fb.Dispose()

        ' Font sizes follow the band heights. With ybase = 100 the title font is 20 px and the
        ' header font about 15.4 px, so text keeps its proportion when the bands are scaled for
        ' the no-results layout.
        f = New Font("Times new roman", (r0.Height) / 5, FontStyle.Regular, GraphicsUnit.Pixel)
  
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rectF = New RectangleF(r0.X, r0.Y, r0.Width, r0.Height)
        g.DrawString("Risultati Coeff. Spinta a Riposo per la prova C.P.T. [-]", f, sb, rectF, sf)
        f.Dispose()

        'il titolo della figura
        g.DrawRectangle(lpn, r0)

        f = New Font("Times new roman", r1.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        lpn.Dispose()
        lpn = New Pen(Color.Black, 1.0!)

        ' rectF still holds the title rectangle here, so far line alignment puts the demo notice
        ' along the bottom edge of the title band, under the centred title.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far


            g.DrawString("Versione DEMO", f, System.Drawing.Brushes.Red, rectF, sf)
        End If

        'scrivo la prima colonna
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rectF = New RectangleF(r1.X, r1.Y, r1.Width, r1.Height)

        g.DrawString("Quote", f, sb, rectF, sf)
        g.DrawRectangle(lpn, r1)

        rectF = New RectangleF(r2.X, r2.Y, r2.Width, r2.Height)
        g.DrawString("qc " & umis_tens_scritta, f, sb, rectF, sf)
        g.DrawRectangle(lpn, r2)

        rectF = New RectangleF(r3.X, r3.Y, r3.Width, r3.Height)
        g.DrawString("Kulhawy & Mayne", f, sb, rectF, sf)
        g.DrawRectangle(lpn, r3)

        rectF = New RectangleF(r4.X, r4.Y, r4.Width, r4.Height)
        g.DrawString("Media strato", f, sb, rectF, sf)
        g.DrawRectangle(lpn, r4)

        ' The red notice spans the full table width under the header. Brushes and fonts are
        ' disposed here because the normal cleanup at the end of the method is skipped. fb was
        ' already disposed after the title fill.
        If gs_numris <= 0 Then
            rectF = New RectangleF(r1.X, r1.Bottom, r0.Width, 200)
            g.DrawString("Calcoli non eseguiti", f, System.Drawing.Brushes.Red, rectF, sf)
            g.DrawRectangle(lpn, Rectangle.Round(rectF))
            sb.Dispose()
            pn.Dispose()
            lpn.Dispose()
            f.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        f.Dispose()
        f = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

        fb = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' Odd rows get a tinted background so that rows can be told apart. Each column uses its
        ' own tint, but the striping always follows the row index.
        For i = 0 To gs_numris - 1
            rectF = New RectangleF(r5.Left, r5.Top + i * diffy, r5.Width, diffy)
            If Not (i Mod 2 = 0) Then
                g.FillRectangle(fb, rectF)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, sb, rectF, sf)
            g.DrawRectangle(lpn, Rectangle.Round(rectF))
        Next

        ReDim qc(gs_numris)
        ReDim quote(gs_numris)

        fb.Dispose()
        fb = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For i = 0 To gs_numris - 1
            rectF = New RectangleF(r6.Left, r6.Top + i * diffy, r6.Width, diffy)
            If Not (i Mod 2 = 0) Then
                g.FillRectangle(fb, rectF)
            End If
            ' CalcQcQuota is called per depth, and the qc it leaves is multiplied by
            ' umis_tens_moltMPa, so the column is shown in the unit named by umis_tens_scritta in
            ' the header.
            CalcQcQuota(gs_risz(i), qc(i), quote(i))
            g.DrawString(String.Format("{0:N2}", qc(i) * umis_tens_moltMPa), f, sb, rectF, sf)
            g.DrawRectangle(lpn, Rectangle.Round(rectF))
        Next
      
        ' When the method flag is off, one tall cell the height of all rows replaces the per-depth
        ' cells and shows a vertical "not calculated" message.
        If gs_cpt_k0_kulmay Then


            fb.Dispose()
            fb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                rectF = New RectangleF(r7.Left, r7.Top + i * diffy, r7.Width, diffy)
                If Not (i Mod 2 = 0) Then
                    g.FillRectangle(fb, rectF)
                End If
                g.DrawString(String.Format("{0:N2}", gs_riscpt_k0_kulmay(i)), f, sb, rectF, sf)
                g.DrawRectangle(lpn, Rectangle.Round(rectF))
            Next
        Else
            rectF = New RectangleF(r7.Left, r7.Top, r7.Width, diffy * gs_numris)
            g.DrawRectangle(lpn, Rectangle.Round(rectF))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rectF), g)

        End If

        ' Arrays are sized one element larger than the counts because VB ReDim takes an upper
        ' bound. strati counts the positive values summed per layer, jstr counts the rows per
        ' layer and dr1 holds the sums.
        ReDim strati(gs_nrostr), jstr(gs_nrostr), rapq(gs_numris), dr1(gs_nrostr)

        For i = 0 To gs_nrostr - 1
            dr1(i) = 0.0
            strati(i) = 0
            jstr(i) = 0
            conta = 0
        Next

        fb.Dispose()
        fb = New SolidBrush(Color.FromArgb(255, 255, 220, 210))

        ' Consecutive depths with the same StratoQuota result form one merged cell in the last
        ' column. For example, with layer values 0,0,1,1,1, the change at i = 2 draws layer 0 over
        ' rows 0–1, and the last row draws layer 1 over rows 2–4. conta is the running row count
        ' that positions each merged cell.
        For i = 0 To gs_numris - 1
            rapq(i) = StratoQuota(gs_risz(i))
            If i = 0 Then
                ks = rapq(i)

                If gs_riscpt_k0_kulmay(i) > 0 Then
                    dr1(ks) = dr1(ks) + gs_riscpt_k0_kulmay(i)
                    strati(ks) = strati(ks) + 1
                End If
                jstr(ks) = jstr(ks) + 1
            Else
                ' A layer change closes the previous group. Its cell starts (conta − jstr(ks))
                ' rows down and is jstr(ks) rows tall. It is drawn before ks moves on, so the new
                ' row is counted for the new layer.
                If rapq(i) <> ks Then
                    conta = conta + jstr(ks)
                    rectF = New RectangleF(r8.Left, r8.Top + (conta - jstr(ks)) * diffy, r8.Width, diffy * jstr(ks))
                    If Not (ks Mod 2 = 0) Then
                        g.FillRectangle(fb, rectF)
                    End If

                    ' Only positive coefficients enter the average. A layer with none, where the
                    ' sum stays 0, shows 0 instead of dividing by a zero count.
                    If (dr1(ks) <> 0) Then
                        g.DrawString(String.Format("{0:N2}", dr1(ks) / strati(ks)), f, sb, rectF, sf)
                    Else
                        g.DrawString(0, f, sb, rectF, sf)
                    End If

                    g.DrawRectangle(lpn, Rectangle.Round(rectF))
                    ks = rapq(i)
                End If

                If (gs_riscpt_k0_kulmay(i) > 0) Then
                    dr1(ks) = dr1(ks) + gs_riscpt_k0_kulmay(i)
                    strati(ks) = strati(ks) + 1
                End If

                jstr(ks) = jstr(ks) + 1
            End If
            ' The last row always closes the open group, because no later layer change would draw
            ' it. When i = 0 is also the last row, the single row is drawn here.
            If i = gs_numris - 1 Then
                conta = conta + jstr(ks)
                rectF = New RectangleF(r8.Left, r8.Top + (conta - jstr(ks)) * diffy, r8.Width, diffy * jstr(ks))
                If Not (ks Mod 2 = 0) Then
                    g.FillRectangle(fb, rectF)
                End If
                If (dr1(ks) <> 0) Then
                    g.DrawString(String.Format("{0:N2}", dr1(ks) / strati(ks)), f, sb, rectF, sf)
                Else
                    g.DrawString(0, f, sb, rectF, sf)
                End If

                g.DrawRectangle(lpn, Rectangle.Round(rectF))
            End If


        Next

        fb.Dispose()
        sf.Dispose()
        sb.Dispose()
        pn.Dispose()
        lpn.Dispose()
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Writes the message vertically, centred in rd, with a font a quarter of rd's width. A 267 px
    ''' column gives about 67 px text, which fits the narrow, tall cell.
    ''' </summary>
    Private Sub DisegnaGraficoNonDisponibile(ByVal rd As Rectangle, ByVal g As Graphics)
        Dim f As Font
        Dim sf As New StringFormat(StringFormatFlags.DirectionVertical)
        Dim rectF As RectangleF

        f = New Font("Times new roman", rd.Width / 4, FontStyle.Regular, GraphicsUnit.Pixel)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rectF = New RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Risultati Non Calcolati", f, System.Drawing.Brushes.Red, rectF, sf)


        f.Dispose()
        sf.Dispose()
    End Sub
#Region "DENSITA' Relativa"

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppuntiDr()
    End Sub


    ''' <summary>
    ''' The "*.jpg" file name seeds the dialog with the filter pattern. DefaultExt is added when the
    ''' user types a name with no extension.
    ''' </summary>
    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        'salvataggio su file del disegno 
        'dichiarazione con filtri opzionali (facoltativo)
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        'si è scelto di adottare il filtro n.1
        SaveFileDialog1.FilterIndex = 1
        'estensione che al nome verrà aggiunto
        SaveFileDialog1.DefaultExt = "jpg"
        'nome file precostituito
        SaveFileDialog1.FileName = "*.jpg"

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SalvaDisegnoDr(SaveFileDialog1.FileName)
        End If

    End Sub

    ''' <summary>
    ''' A single PageSetupDialog1 serves all the summary pages, so page settings chosen on one page
    ''' also apply to the others.
    ''' </summary>
    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' PrintDocument1 is shared by the pages. Only DocumentName, which names the print job, is set
    ''' per page before printing.
    ''' </summary>
    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - Dr"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Builds a grid: row 0 is the title, row 1 the column headers, and rows 2 and on hold one
    ''' depth each. Column 0 is the depth, column 1 the scaled qc, then one column per enabled
    ''' method, and the last column is the average. With zero results a single cell carrying the
    ''' message is copied instead.
    ''' </summary>
    Private Sub CopiaInAppuntiDr()

        If gs_numris = 0 Then

            Dim r(0, 0) As String
            r(0, 0) = "Calcoli non eseguiti."

            AppAppunti.CSVCopia2(r)
            Exit Sub
        End If
        ' Column count = depth + qc + enabled methods + average. For example, with two methods
        ' enabled: 1 + 1 + 2 + 1 = 5.
        Dim nrighe As Integer = gs_numris + 2
        Dim ncolonne As Integer = 1

        ncolonne = ncolonne + 1 'quote
        If gs_cpt_dr_baldi Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_dr_jamiol Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_dr_harman Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_dr_schmer Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_dr_lancel Then
            ncolonne = ncolonne + 1
        End If

        ncolonne = ncolonne + 1 'medio

        'dichiarazione dei colleghi quote e qc
        Dim s(nrighe - 1, ncolonne - 1) As String

        s(0, 0) = "Risultati Densita' Relativa per la prova C.P.T. [%]"
        For i = 1 To ncolonne - 1
            s(0, i) = ""
        Next

        s(1, 0) = "Quota [m]"
        For i = 2 To nrighe - 1
            ' Depths and method results are Doubles assigned to String cells, so they are
            ' converted implicitly without the N2 formatting applied to qc.
            s(i, 0) = gs_risz(i - 2)
        Next

        Dim c As Integer = 1
        Dim qc(nrighe - 1), quote(nrighe - 1) As Double

        s(1, c) = "qc" & umis_tens_scritta
        For i = 2 To nrighe - 1
            CalcQcQuota(gs_risz(i - 2), qc(i - 2), quote(i - 2))
            s(i, c) = String.Format("{0:N2}", qc(i - 2) * umis_tens_moltMPa)
        Next

        ' Method columns start at index 2 and c advances only for enabled methods, so the average
        ' always lands in the last column counted above.
        c = 2

        If gs_cpt_dr_baldi Then
            s(1, c) = "Baldi"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_dr_baldi(i - 2)
            Next
            c = c + 1
        End If

        If gs_cpt_dr_jamiol Then
            s(1, c) = "Jamiolkowski"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_dr_jamiol(i - 2)
            Next
            c = c + 1
        End If

        If gs_cpt_dr_harman Then
            s(1, c) = "Harman"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_dr_harman(i - 2)
            Next
            c = c + 1
        End If

        If gs_cpt_dr_schmer Then
            s(1, c) = "Schmertmann"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_dr_schmer(i - 2)
            Next
            c = c + 1
        End If


        If gs_cpt_dr_lancel Then
            s(1, c) = "Lancellotta"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_dr_lancel(i - 2)
            Next
            c = c + 1
        End If

        s(1, c) = "Media"
        For i = 2 To nrighe - 1
            s(i, c) = gs_riscpt_dr_medio(i - 2)
        Next


        AppAppunti.CSVCopia2(s)

    End Sub

    ''' <summary>
    ''' Renders the drawing at the panel's full scroll size, not the visible area, so the saved
    ''' image holds the whole table. A zero width or height makes the Bitmap constructor throw
    ''' before the Try is entered.
    ''' </summary>
    Private Sub SalvaDisegnoDr(ByVal nf As String)
        ' Funzione che salverà il disegno creato nel formato Jpeg
        Dim forisz As Size
        Dim foglio As Bitmap
        Dim grafico As Graphics

        forisz = fogliodr.AutoScrollMinSize
        foglio = New Bitmap(forisz.Width, fogliodr.AutoScrollMinSize.Height)
        grafico = Graphics.FromImage(foglio)
        Try
            ' A new bitmap starts transparent, and JPEG keeps no alpha channel, so the background
            ' is painted white before drawing.
            grafico.Clear(Color.White)
            DisegnaDr(grafico, New Rectangle(0, 0, foglio.Width, foglio.Height))

            foglio.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            'liberzza risorse
            grafico.Dispose()
            foglio.Dispose()
        End Try
    End Sub


#End Region



#Region "Riepilogo angolo d'attrito FI"

    Private Sub tsb_copiafi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copiafi.Click
        CopiaInAppuntiFi()
    End Sub

    ''' <summary>
    ''' Same flow as the density save, but the chosen path goes to SalvaDisegnoFi, which renders
    ''' DisegnaFi.
    ''' </summary>
    Private Sub tsb_salvafi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salvafi.Click
        'salvataggio su file del disegno 
        'dichiarazione con filtri opzionali (facoltativo)
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        'nome file precostituito
        SaveFileDialog1.FileName = "*.jpg"

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SalvaDisegnoFi(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub tsb_propagfi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_propagfi.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampafi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampafi.Click
        PrintDocument1.DocumentName = "IS GeoStrati - Fi"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Same grid layout as the density copy. Methods are filled in a different order than they are
    ''' counted, but each enabled flag adds exactly one column either way, so the average still ends
    ''' in the last column.
    ''' </summary>
    Private Sub CopiaInAppuntiFi()

        If gs_numris = 0 Then

            Dim r(0, 0) As String
            r(0, 0) = "Calcoli non eseguiti."

            AppAppunti.CSVCopia2(r)
            Exit Sub
        End If
        Dim nrighe As Integer = gs_numris + 2
        Dim ncolonne As Integer = 1

        ncolonne = ncolonne + 1 'quote
        If gs_cpt_fi_schmert Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_fi_kleven Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_fi_robcam Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_fi_durmit Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_fi_caquot Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_fi_koppej Then
            ncolonne = ncolonne + 1
        End If

        If gs_cpt_fi_debeer Then
            ncolonne = ncolonne + 1
        End If

        ncolonne = ncolonne + 1 'medio

        'dichiarazione dei colleghi quote e qc
        Dim s(nrighe - 1, ncolonne - 1) As String

        s(0, 0) = "Risultati Angolo di Attrito per la prova C.P.T. [gradi]"
        For i = 1 To ncolonne - 1
            s(0, i) = ""
        Next

        s(1, 0) = "Quota [m]"
        For i = 2 To nrighe - 1
            s(i, 0) = gs_risz(i - 2)
        Next

        Dim c As Integer = 1
        Dim qc(nrighe - 1), quote(nrighe - 1) As Double

        s(1, c) = "qc" & umis_tens_scritta
        For i = 2 To nrighe - 1
            CalcQcQuota(gs_risz(i - 2), qc(i - 2), quote(i - 2))
            s(i, c) = String.Format("{0:N2}", qc(i - 2) * umis_tens_moltMPa)
        Next

        c = 2

        If gs_cpt_fi_schmert Then
            s(1, c) = "Schmertmann"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_fi_schmert(i - 2)
            Next
            c = c + 1
        End If

        If gs_cpt_fi_robcam Then
            s(1, c) = "Robertson & Campanella"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_fi_robcam(i - 2)
            Next
            c = c + 1
        End If

        If gs_cpt_fi_kleven Then
            s(1, c) = "Kleven"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_fi_kleven(i - 2)
            Next
            c = c + 1
        End If

        If gs_cpt_fi_durmit Then
            s(1, c) = "Durgunouglu & Mitchell"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_fi_durmit(i - 2)
            Next
            c = c + 1
        End If


        If gs_cpt_fi_caquot Then
            s(1, c) = "Caquot"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_fi_caquot(i - 2)
            Next
            c = c + 1
        End If


        If gs_cpt_fi_koppej Then
            s(1, c) = "Koppejan"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_fi_koppej(i - 2)
            Next
            c = c + 1
        End If

        If gs_cpt_fi_debeer Then
            s(1, c) = "De Beer"
            For i = 2 To nrighe - 1
                s(i, c) = gs_riscpt_fi_debeer(i - 2)
            Next
            c = c + 1
        End If
        s(1, c) = "Media"
        For i = 2 To nrighe - 1
            s(i, c) = gs_riscpt_fi_medio(i - 2)
        Next


        AppAppunti.CSVCopia2(s)

    End Sub

    ''' <summary>
    ''' Renders DisegnaFi at the full scroll size of fogliofi into a white bitmap and saves it as
    ''' JPEG. The graphics object and the bitmap are released even if drawing or saving throws.
    ''' </summary>
    Private Sub SalvaDisegnoFi(ByVal nf As String)
        ' Funzione che salverà il disegno creato nel formato Jpeg
        Dim forisz As Size
        Dim foglio As Bitmap
        Dim grafico As Graphics

        forisz = fogliofi.AutoScrollMinSize
        foglio = New Bitmap(forisz.Width, fogliofi.AutoScrollMinSize.Height)
        grafico = Graphics.FromImage(foglio)
        Try
            grafico.Clear(Color.White)
            DisegnaFi(grafico, New Rectangle(0, 0, foglio.Width, foglio.Height))

            foglio.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            'liberzza risorse
            grafico.Dispose()
            foglio.Dispose()
        End Try
    End Sub


#End Region

#Region "Riepilogo modulo di deformazione E"

    Private Sub tsb_copiae_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copiae.Click
        CopiaInAppuntiE()
    End Sub

    ''' <summary>
    ''' Same save flow as the other pages. The chosen path is passed to SalvaDisegnoE.
    ''' </summary>
    Private Sub tsb_salvae_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salvae.Click
        'salvataggio su file del disegno 
        'dichiarazione con filtri opzionali (facoltativo)
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "jpg"
        'nome file precostituito
        SaveFileDialog1.FileName = "*.jpg"

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SalvaDisegnoE(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub tsb_propage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_propage.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shares PrintDocument1 and PrintDialog1 with the other pages. Only the job name differs.
    ''' </summary>
    Private Sub tsb_stampae_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampae.Click
        PrintDocument1.DocumentName = "IS GeoStrati - E"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

#End Region

End Class

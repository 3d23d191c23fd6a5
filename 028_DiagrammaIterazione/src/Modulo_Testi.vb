''' <summary>
''' Draws the report header block in millimetre units, renders it to a JPEG of a chosen pixel width,
''' and builds a report that embeds that image under a title before opening it through the shell.
''' CreaRelazione creates the HTML writer and passes it to CreaRelazioneCompleta. That routine saves
''' the header image beside the report through SalvaDisegnoIntestazione, which draws on a bitmap by
''' calling DisegnaIntestazione.
''' </summary>
Module Modulo_Testi

    Public Sub DisegnaIntestazione(ByVal g As Graphics, Optional ByVal pag_lar As Single = 171)
        ' All sizes below are in millimetres, so the layout does not depend on the device
        ' resolution.
        g.PageUnit = GraphicsUnit.Millimeter
        g.PageScale = 1

        ' Rettangoli grafici
        Dim rlogo As New RectangleF(0, 0, 30, 30)
        ' The layout is a 30 mm square at top left, a box of the same height 2 mm to its right
        ' that fills the rest of pag_lar, and under each a strip one third as tall after a 2 mm
        ' gap. With pag_lar = 171 the right box spans x = 32 to 169, and both strips start at y =
        ' 32 and are 10 mm high.
        Dim rintest As New RectangleF(rlogo.Right + 2, rlogo.Top, pag_lar - rlogo.Width - 4, rlogo.Height)
        Dim ritaste As New RectangleF(rlogo.Left, rlogo.Bottom + 2, rlogo.Width, rlogo.Height / 3)
        Dim rkey As New RectangleF(rintest.Left, rintest.Bottom + 2, rintest.Width, rintest.Height / 3)

        ' Disegna i rettangoli grafici
        Dim pn_bk As New Pen(Color.Black, 0.2)

        g.DrawRectangle(pn_bk, rlogo.Left, rlogo.Top, rlogo.Width, rlogo.Height)
        pn_bk.Dispose()
        pn_bk = New Pen(Color.Black, 0.2)
        g.DrawRectangle(pn_bk, rintest.Left, rintest.Top, rintest.Width, rintest.Height)
        pn_bk.Dispose()

        ' Definisce il font per le diciture nei rettangoli grafici
        Dim ft_arialb1_1 As New Font("Arial", rintest.Height / 8, FontStyle.Regular, GraphicsUnit.Millimeter)

        Dim pn_gr As New Pen(Color.Black, 0.1)
        pn_gr.DashPattern = New Single() {0.1, 0.2}
        pn_gr.DashStyle = Drawing2D.DashStyle.Custom
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        sf.FormatFlags = StringFormatFlags.LineLimit
        sf.Trimming = StringTrimming.EllipsisCharacter

        ft_arialb1_1.Dispose()
        pn_gr.Dispose()

        pn_bk = New Pen(Color.Black, 0.2)

        Dim logo As Image = LogoOmniaPiccolo()
        ' The logo goes in the lower-left strip, not the upper square, and its image is disposed
        ' right after drawing.
        DisegnaImmagineCentrata(g, logo, ritaste)
        logo.Dispose()

        pn_bk = New Pen(Color.Black, 0.2)
        g.DrawRectangle(pn_bk, ritaste.Left, ritaste.Top, ritaste.Width, ritaste.Height)
        pn_bk.Dispose()

        pn_bk = New Pen(Color.Black, 0.2)
        g.DrawRectangle(pn_bk, rkey.Left, rkey.Top, rkey.Width, rkey.Height)
        pn_bk.Dispose()

        ' Definisce il font per le diciture nei rettangoli grafici
        Dim ft_arialn As New Font("Times new roman", rkey.Height / 3, FontStyle.Regular, GraphicsUnit.Millimeter)

        ' The text height is a third of the strip, about 3.3 mm for a 10 mm strip, which fits the
        ' two lines. sf starts the text at the top-left of rkey and trims with an ellipsis if it
        ' overflows.
        g.DrawString(" Software: IS GeoRocce" + vbCrLf + " di Studio Esempio srl, Via Esempio 1, 00100 Citta - 000 0000000 - www.studio-esempio.example", _
                     ft_arialn, Brushes.DarkGreen, rkey, sf)

        ft_arialn.Dispose()

    End Sub

    Public Sub SalvaDisegnoIntestazione(ByVal nf As String, ByVal lar As Integer)
        ' The height is a quarter of the width after CInt rounding; a width of 650 gives 162 px.
        Dim h As Integer = CInt(lar / 4)
        Dim bm As New Bitmap(lar, h)
        Dim g As Graphics = Graphics.FromImage(bm)
        g.Clear(Color.White)
        ' Converts the bitmap width from pixels to millimetres so the header fills it. At a DpiX
        ' of 96, 650 px becomes about 172 mm, and the 162 px height is about 42.9 mm, enough for
        ' the 30 + 2 + 10 mm of boxes.
        DisegnaIntestazione(g, 25.4F * lar / g.DpiX)
        bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        bm.Dispose()
    End Sub

    Public Sub CreaRelazione()
        Dim nomefile As String = String.Empty
        Dim rel As New RelazioneHTML(nomefile)

        CreaRelazioneCompleta(rel)

        ' Opens the finished report through the shell so its associated program shows it. Any
        ' exception from the launch is caught and ignored.
        Dim pro As New System.Diagnostics.Process
        pro.StartInfo.FileName = nomefile
        pro.StartInfo.UseShellExecute = True
        Try
            pro.Start()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Works only through the IScrittore interface, so every writer receives the same sequence:
    ''' open the report, a centred paragraph with the header image, a level-1 title, then close the
    ''' report.
    ''' </summary>
    Public Sub CreaRelazioneCompleta(ByVal scr As IScrittore)
        Dim nf As String
        Dim t1 As New IScrittore.TipoTesto


        scr.RelazioneApri("Relazione classificazioni eseguite")


        ' The image name is the report's own file name plus a suffix. The file is written before
        ' InserisciImmagine refers to it, so the reference points to an existing image.
        nf = scr.NomeFile(False) & "_intestazione.jpg"
        SalvaDisegnoIntestazione(nf, 650)
        scr.ParagrafoApri(IScrittore.Allineamento.Centrato)
        scr.InserisciImmagine(nf)
        scr.ParagrafoChiudi()

        scr.TitoloApri(IScrittore.LivelloTitolo.Livello1)
        scr.InserisciTesto("Relazione sulle Classificazioni eseguite")
        scr.TitoloChiudi()


        scr.RelazioneChiudi()
    End Sub
End Module

' Draws three report graphics with GDI+ and saves two of them as images. The first is a table of
' relative density against depth for the dynamic probing results. The second is a page header laid
' out in millimetres. The third is a depth table with three pore-pressure profiles, and the two
' save routines render the header or the pore-pressure table into a bitmap and write it as a JPEG.
' The drawing routines take their data from global gs_ values, not from parameters, so those
' values must be filled before a call. The depth tables derive a pixels-per-metre factor from the
' depth span and reuse it in every profile column, so the curves line up with the depth labels;
' each routine creates and disposes its own pens, fonts, brushes and string formats, including on
' its "no data" exit.
Imports System.Drawing.Drawing2D
Imports System.Math

Partial Public Module ModuloDisegna


    ''' <summary>
    ''' Disegna il grafico delle prove dinaniche
    ''' </summary>
    Public Sub DisegnaDP_vecchio(ByVal g As System.Drawing.Graphics, ByVal rf As System.Drawing.Rectangle)
        ' Lays out rf with a 10 px margin: a title band a tenth of rf's height, then a header row
        ' split into a quarter-width depth column and a density column, then the two body columns
        ' down to the bottom margin. For rf 1000 x 800 the title is 980 x 80 at (10, 10), the
        ' header row starts at y 100 and is 66 high, the depth column is 245 wide, and both bodies
        ' run from y 166 to 790.
        Dim br As New SolidBrush(Color.DarkBlue)
        Dim fo As Font
        Dim i As Integer
        Dim pen As Pen
        Dim lp As New Pen(Color.DarkBlue)

        Dim marg As Integer = 10
        Dim rt1 As Rectangle = New Rectangle(rf.X + marg, rf.Y + marg, rf.Width - marg * 2, rf.Height \ 10)
        Dim rqo As Rectangle = New Rectangle(rt1.X, rt1.Bottom + 10, rt1.Width \ 4, rf.Height \ 12)
        Dim rdr As Rectangle = New Rectangle(rqo.Right, rqo.Top, rt1.Right - rqo.Right, rqo.Height)
        Dim rgr As Rectangle = New Rectangle(rqo.X, rqo.Bottom, rqo.Width, rf.Bottom - marg - rqo.Bottom)
        Dim rgdr As Rectangle = New Rectangle(rdr.X, rdr.Bottom, rdr.Width, rf.Bottom - marg - rdr.Bottom)

        'calcolo                        
        Dim n As Single 'rapporto metriquota m/pixel

        ' LineLimit keeps only whole lines inside each layout rectangle; this one format object is
        ' re-aligned later rather than recreated.
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)

        pen = New Pen(Color.Black, 2.0)

        'titolo
        Dim rst As RectangleF
        Dim bru As Brush = New LinearGradientBrush(rt1, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(bru, rt1)
        bru.Dispose()

        ' Integer division sizes the title font at a quarter of the band height in pixels, e.g. 80
        ' \ 4 = 20 px.
        fo = New Font("Times new roman", CSng(rt1.Height \ 4), FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rst = New RectangleF(rt1.X, rt1.Y, rt1.Width, rt1.Height)
        g.DrawString("Risultati per la prova D.P.", fo, br, rst, sf)
        fo.Dispose()
        g.DrawRectangle(pen, rt1)

        'Quote m e Densità relativa %
        fo = New Font("Times new roman", CSng(rqo.Height \ 5), FontStyle.Regular, GraphicsUnit.Pixel)
        ' The header font just created is a fifth of the header-row height, e.g. 66 \ 5 = 13 px.
        pen.Dispose()
        pen = New Pen(Color.Black, CSng(2.0))
        'Quote
        rst = New RectangleF(rqo.X, rqo.Y, rqo.Width, rqo.Height)
        g.DrawString("Quote [m]", fo, br, rst, sf)
        g.DrawRectangle(pen, rqo)
        'Densità Relativa
        rst = New RectangleF(rdr.X, rdr.Y, rdr.Width, rdr.Height)
        g.DrawString("Densità relativa [%]", fo, br, rst, sf)
        g.DrawRectangle(pen, rdr)

        'DISEGNO ---------------------------------------
        If gs_numris <= 0 Then
            'Letture non disponibili
            rst = New RectangleF(rqo.X, rqo.Bottom, rt1.Width, 200)
            ' With no results, the red message spans the full width below the header row and is
            ' 200 px tall whatever rf's size. Every GDI+ object created so far is disposed before
            ' leaving, because the normal path disposes them only at the end.
            g.DrawString("Calcoli non eseguiti", fo, Brushes.Red, rst, sf)
            g.DrawRectangle(pen, Rectangle.Round(rst))
            fo.Dispose()
            pen.Dispose()
            br.Dispose()
            lp.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        fo.Dispose()
        pen.Dispose()

        'calcolo rapporto tra metri e pixel
        n = rgr.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)

        ' n, computed just above, is pixels per metre over the range from the first level to the
        ' last, plus one extra gs_pascal step for the last row. E.g. levels from 0 to -2.0 with
        ' gs_pascal 0.2 give a 2.2 m span, and a 440 px body gives n = 200. The label font is 8 px
        ' when the step is at most 0.5, otherwise 15 px.
        If gs_pascal <= 0.5 Then
            fo = New Font("Times new roman", 8, FontStyle.Regular, GraphicsUnit.Pixel)
        Else
            fo = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        End If

        sf.Alignment = StringAlignment.Center
        ' Near line alignment puts each depth label at the top of its row, just under the previous
        ' row's divider.
        sf.LineAlignment = StringAlignment.Near

        'griglie
        For i = 0 To gs_numris - 1
            ' Each row starts at its distance below the first level times n and is as tall as the
            ' gap to the next level; the last level has no next one, so its row is one gs_pascal
            ' tall. With the numbers above, level -0.2 gives a row at top + 40 px, 40 px high, and
            ' the last level -2.0 gives a row at top + 400, 40 high, filling the body exactly.
            If i <> gs_numris - 1 Then
                rst = New RectangleF(rgr.Left, rgr.Top + (gs_risz(0) - gs_risz(i)) * n, rgr.Width, (gs_risz(i) - gs_risz(i + 1)) * n)
            Else
                rst = New RectangleF(rgr.Left, rgr.Top + (gs_risz(0) - gs_risz(i)) * n, rgr.Width, gs_pascal * n)
            End If
            ' {0:N2} writes each level with two decimals, using the current culture's separators.
            g.DrawString(String.Format("{0:N2}", gs_risz(i)), fo, br, rst, sf)
            ' The row's bottom edge is drawn as its divider, so the last divider falls on the
            ' body's lower border.
            g.DrawLine(lp, rst.Left, rst.Bottom, rst.Right, rst.Bottom)
        Next

        fo.Dispose()
        ' A fresh 2 px pen is needed because the previous one was disposed after the header row.
        pen = New Pen(Color.Black, 2)
        g.DrawRectangle(pen, rgr)

        'Disegno la densità relativa
        DisegnaGrafico(gs_risdp_dr, rgdr, g, Color.FromArgb(255, 0, 168, 168))
        ' The border is drawn after the DisegnaGrafico call, so it lies over whatever that call
        ' painted.
        g.DrawRectangle(pen, rgdr)

        br.Dispose()
        lp.Dispose()
        pen.Dispose()
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' Disegna un'intestazione di pagina in GeoStrati
    ''' </summary>
    ''' <param name="g">grafica sulla quale disegnare</param>
    ''' <param name="pag_lar">larghezza della pagina totale</param>
    ''' <remarks>Il grafico e usato con l'unita' di misura in mm</remarks>
    Sub DisegnaIntestazione(ByVal g As Graphics, Optional ByVal pag_lar As Single = 171.0!)
        ' Sizing depends on pag_lar alone. The logo square ra is fixed at 30 x 30 mm, the text box
        ' rt fills the remaining width less 4 mm, and two 10 mm strips sit 2 mm below them, so the
        ' header is 42 mm tall. The text box is divided into six rows of rt.Height / 6 = 5 mm
        ' each.
        Dim ri As RectangleF
        Dim font As Font
        Dim line As String
        Dim line1 As String

        ' All sizes below are millimetres, including pag_lar. The default of 171 mm gives a text
        ' box 137 mm wide, starting at 32 mm. The millimetres are a scale after the transform
        ' already set, and the fonts are in World units, so text takes the scale as lines do.
        g.PageUnit = GraphicsUnit.Pixel
        ' At 96 dpi each millimetre becomes 96 / 25.4 = 3.78 px, so the 30 mm logo square is about
        ' 113 px wide.
        g.ScaleTransform(g.DpiX / 25.4!, g.DpiY / 25.4!, MatrixOrder.Append)


        'disegno della prima striscia
        Dim ra As New RectangleF(0, 0, 30, 30)
        Dim rt As New RectangleF(ra.Right + 2, ra.Top, pag_lar - ra.Width - 4, ra.Height)
        Dim Rstrumento As New RectangleF(ra.Left, ra.Bottom + 2, ra.Width, ra.Height / 3)
        Dim Rope As New RectangleF(rt.Left, rt.Bottom + 2, rt.Width, rt.Height / 3)
        ' The logo square is painted white first, so any transparent part of the logo shows white
        ' rather than what the surface already held.
        g.FillRectangle(System.Drawing.Brushes.White, ra)
        Dim b_img As Image

        'logo
        If System.IO.File.Exists(gs_filogo) Then
            ' A missing file, or any exception while loading or drawing the configured logo, falls
            ' back to the image returned by LogoOmnia. Each image is disposed right after it is
            ' drawn.
            Try
                b_img = Image.FromFile(gs_filogo)
                DisegnaImmagineCentrata(g, b_img, ra)
                b_img.Dispose()
            Catch ex As Exception
                b_img = LogoOmnia()
                DisegnaImmagineCentrata(g, b_img, ra)
                b_img.Dispose()
            End Try
        Else
            b_img = LogoOmnia()
            DisegnaImmagineCentrata(g, b_img, ra)
            b_img.Dispose()
        End If

        Dim pa_a As New Pen(System.Drawing.Color.Black, 0.2F)
        g.DrawRectangle(pa_a, ra.Left, ra.Top, ra.Width, ra.Height) 'rettangolo con bordo nero che delinea il rettangolo aree completo
        pa_a.Dispose()

        'Disegno dei bordi
        Dim pen As New Pen(System.Drawing.Color.Black, 0.2F)
        g.DrawRectangle(pen, rt.Left, rt.Top, rt.Width, rt.Height) 'rettangolo con bordo nero che delinea il rettangolo aree completo
        pen.Dispose()
        'Scrittura con i vari elementi
        font = New Font("Times new roman", rt.Height / 8, FontStyle.Regular, GraphicsUnit.World)
        ' The separator pen is 0.1 mm wide. GDI+ multiplies DashPattern entries by the pen width,
        ' so each dash is 0.01 mm long and each gap 0.02 mm.
        pen = New System.Drawing.Pen(System.Drawing.Color.Black, 0.1!)
        pen.DashPattern = New Single() {0.1F, 0.2F}
        pen.DashStyle = DashStyle.Custom

        'Impresa
        Dim sf As New StringFormat()    'allineamento della stringa:
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        ' LineLimit together with EllipsisCharacter makes an overlong value end in an ellipsis
        ' inside its 5 mm row instead of spilling into the next row.
        sf.FormatFlags = StringFormatFlags.LineLimit
        sf.Trimming = StringTrimming.EllipsisCharacter
        ri = New RectangleF(rt.Left, rt.Top, rt.Width, rt.Height / 6)        'Riempimento per spazio
        line = "Impresa: "
        line1 = gs_nomimp
        g.DrawString(line & line1, font, Brushes.Black, ri, sf)
        'scrittura "Versione DEMO"
        If g_dp.DemoAttiva Then
            ' The DEMO mark reuses the company row's rectangle with far alignment, so it sits at
            ' the right end of the first row. The format is rebuilt because only its Alignment
            ' differs.
            sf.Dispose()
            sf = New StringFormat()
            sf.Alignment = StringAlignment.Far
            sf.LineAlignment = StringAlignment.Near
            sf.FormatFlags = StringFormatFlags.LineLimit
            sf.Trimming = StringTrimming.EllipsisCharacter
            line = "Versione DEMO"
            g.DrawString(line, font, Brushes.Red, ri, sf)
        End If
        'linea bassa 1
        g.DrawLine(pen, ri.Left, ri.Bottom, ri.Left + ri.Width, ri.Bottom)

        'Committente
        sf.Dispose()
        ' The format is rebuilt to near alignment in both cases, because the demo branch may have
        ' left sf right-aligned. From here on, this single sf serves all the remaining rows.
        sf = New StringFormat()
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        sf.FormatFlags = StringFormatFlags.LineLimit
        sf.Trimming = StringTrimming.EllipsisCharacter
        ri = New RectangleF(rt.Left, rt.Top + rt.Height / 6, rt.Width, rt.Height / 6)
        line = "Committente: "
        line1 = gs_nomcom
        g.DrawString(line & line1, font, Brushes.Black, ri, sf)
        'linea bassa 2
        g.DrawLine(pen, ri.Left, ri.Bottom, ri.Left + ri.Width, ri.Bottom)

        'Luogo e data
        ri = New RectangleF(rt.Left, rt.Top + rt.Height * 2 / 6, rt.Width / 2, rt.Height / 6)
        ' Rows three to five are split into two half-width cells. The left cell is built at
        ' rt.Left; the right one is the same rectangle shifted by half the width with Offset.
        line = "Località: "
        line1 = gs_luoges
        g.DrawString(line & line1, font, Brushes.Black, ri, sf)
        'linea bassa 3
        g.DrawLine(pen, ri.Left, ri.Bottom, ri.Left + ri.Width, ri.Bottom)
        ri.Offset(rt.Width / 2, 0)
        line = "Data: " & gs_dataes.ToLongDateString
        g.DrawString(line, font, Brushes.Black, ri, sf)
        'linea bassa 4
        g.DrawLine(pen, ri.Left, ri.Bottom, ri.Left + ri.Width, ri.Bottom)
        ' The vertical separator sits left of the right cell by a fortieth of that cell's own x
        ' position. With the default width the cell starts at 32 + 137 / 2 = 100.5 mm, so the line
        ' is at about 98 mm.
        g.DrawLine(pen, ri.Left - ri.Left / 40, ri.Top, ri.Left - ri.Left / 40, ri.Bottom)

        'prova e posizione
        ri = New RectangleF(rt.Left, rt.Top + rt.Height * 3 / 6, rt.Width / 2, rt.Height / 6)
        line = "Prova: "
        line1 = gs_nprova
        g.DrawString(line & line1, font, Brushes.Black, ri, sf)
        'linea bassa 5
        g.DrawLine(pen, ri.Left, ri.Bottom, ri.Left + ri.Width, ri.Bottom)
        ri.Offset(rt.Width / 2, 0)
        line = "Posizione: " & gs_posiz
        g.DrawString(line, font, Brushes.Black, ri, sf)
        'linea bassa 6
        g.DrawLine(pen, ri.Left, ri.Bottom, ri.Left + ri.Width, ri.Bottom)
        'linea a sinistra
        g.DrawLine(pen, ri.Left - ri.Left / 40, ri.Top, ri.Left - ri.Left / 40, ri.Bottom)

        'Strumento e operatore
        ri = New RectangleF(rt.Left, rt.Top + rt.Height * 4 / 6, rt.Width / 2, rt.Height / 6)
        line = "Strumento: "
        line1 = gs_strume
        g.DrawString(line & line1, font, Brushes.Black, ri, sf)
        'linea bassa 7
        g.DrawLine(pen, ri.Left, ri.Bottom, ri.Left + ri.Width, ri.Bottom)
        ri.Offset(rt.Width / 2, 0)
        line = "Operatore: "
        line1 = gs_nomope
        g.DrawString(line & line1, font, Brushes.Black, ri, sf)
        'linea bassa 8
        g.DrawLine(pen, ri.Left, ri.Bottom, ri.Left + ri.Width, ri.Bottom)
        'linea a sinistra
        g.DrawLine(pen, ri.Left - ri.Left / 40, ri.Top, ri.Left - ri.Left / 40, ri.Bottom)

        'linea sotto inclinazione e Quote
        ri = New RectangleF(rt.Left, rt.Top + rt.Height * 5 / 6, rt.Width / 2, rt.Height / 6)
        ' The last row gets no bottom divider because rt's own border closes it. Both elevations
        ' are written with two decimals, and the right cell shows the first entry of gs_quosup.
        line = "Quota inizio foro: " & String.Format("{0:N2}", gs_zinfor)
        g.DrawString(line, font, Brushes.Black, ri, sf)
        ri.Offset(rt.Width / 2, 0)
        line = "Quota p.c.: " & String.Format("{0:N2}", gs_quosup(0))
        g.DrawString(line, font, Brushes.Black, ri, sf)
        'linea a sinistra
        g.DrawLine(pen, ri.Left - ri.Left / 40, ri.Top, ri.Left - ri.Left / 40, ri.Bottom)

        font.Dispose()
        pen.Dispose()

        ' The strip under the logo uses the image from LogoOmniaPiccolo with no file lookup, so it
        ' looks the same whatever gs_filogo holds.
        g.FillRectangle(System.Drawing.Brushes.White, Rstrumento)
        'logo
        b_img = LogoOmniaPiccolo()
        DisegnaImmagineCentrata(g, b_img, Rstrumento)
        b_img.Dispose()
        pen = New System.Drawing.Pen(System.Drawing.Color.Black, 0.2F)
        g.DrawRectangle(pen, Rstrumento.Left, Rstrumento.Top, Rstrumento.Width, Rstrumento.Height) 'rettangolo con bordo nero che delinea il rettangolo aree completo
        pen.Dispose()

        'Disegno dei bordi
        pen = New System.Drawing.Pen(System.Drawing.Color.Black, 0.2F)
        g.DrawRectangle(pen, Rope.Left, Rope.Top, Rope.Width, Rope.Height) 'rettangolo con bordo nero che delinea il rettangolo aree completo
        pen.Dispose()

        'Scrittura con i vari elementi
        font = New Font("Times new roman", Rope.Height / 3, FontStyle.Regular, GraphicsUnit.World)
        ' The text in the lower strip uses a font a third of the 10 mm strip height, about 3.33
        ' mm, so its two lines fill most of the strip. The text is centred vertically with no
        ' trimming.
        sf.Dispose()
        sf = New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.None


        g.DrawString("  Software: IS GeoStrati" & ControlChars.NewLine & "  di Studio Esempio srl, Via Esempio 1, 00000 Città - 000.0000000 - www.studio-esempio.example", font, Brushes.DarkGreen, Rope, sf)
        font.Dispose()
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' Salva il disegno dell'intestazione in una immagine .jpg
    ''' </summary>
    ''' <param name="nf">nome del file di destinazione</param>
    ''' <param name="lar">lunghezza dell'immagine nella quale disegnare</param>
    Public Sub SalvaDisegnoIntestazione(ByVal nf As String, ByVal lar As Integer)
        'disegno l'intestazione in un'immagine
        Dim alt As Integer = CInt(lar / 4)
        ' The bitmap height is a quarter of its width, rounded by CInt; e.g. a width of 1000 gives
        ' 250 px.
        Dim b As New System.Drawing.Bitmap(lar, alt)
        Dim g As Graphics = Graphics.FromImage(b)
        Try
            g.Clear(System.Drawing.Color.White)
            ' pag_lar converts the bitmap width from pixels to millimetres, so the header spans
            ' the full image. At 96 dpi, 1000 px becomes 264.6 mm, and the 42 mm header needs
            ' about 159 px, which fits inside the 250 px height.
            DisegnaIntestazione(g, 25.4! * lar / g.DpiX)
            b.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            ' The Finally block disposes the Graphics and the bitmap even when DisegnaIntestazione
            ' or Save throws.
            g.Dispose()
            b.Dispose()
        End Try
    End Sub

    '------------------------------------------------------------
    ' Disegna le pressioni interstiziali
    '------------------------------------------------------------
    Public Sub DisegnaU(ByVal g As System.Drawing.Graphics, ByVal rf As System.Drawing.Rectangle)
        ' The inner width (rf less a 10 px margin on each side) is split into a depth column of
        ' one eighth and three equal pressure columns over the rest. The last column absorbs the
        ' rounding, and the header row is a twelfth of rf's height. For rf 820 x 600 the inner
        ' width is 800, the depth column is 100 wide, the pressure columns are 233, 233 and 234,
        ' and the header is 50 high.
        Dim br As New SolidBrush(Color.DarkBlue)
        Dim fo As Font
        Dim i As Integer
        Dim pen As Pen
        Dim lp As New Pen(Color.DarkBlue)

        Dim marg As Integer = 10
        Dim rt1 As Rectangle = New Rectangle(rf.X + marg, rf.Y + marg, CInt((rf.Width - marg * 2) / 8!), CInt(rf.Height / 12!))
        Dim rq As Rectangle = New Rectangle(rt1.Right, rt1.Top, CInt((rf.Width - marg * 2 - rt1.Width) / 3!), rt1.Height)
        Dim ru1 As Rectangle = New Rectangle(rq.Right, rt1.Top, CInt((rf.Width - marg * 2 - rt1.Width) / 3!), rt1.Height)
        Dim ru2 As Rectangle = New Rectangle(ru1.Right, rt1.Top, rf.Right - marg - ru1.Right, rt1.Height)
        ' Each body rectangle runs from the bottom of its header cell to 10 px above rf's bottom,
        ' so all four bodies share the same top and height. This is what lets the profile plots
        ' reuse the depth scale.
        Dim rt2 As Rectangle = New Rectangle(rt1.X, rt1.Bottom, rt1.Width, rf.Bottom - marg - rt1.Bottom)
        Dim rqu1 As Rectangle = New Rectangle(rq.X, rq.Bottom, rq.Width, rf.Bottom - marg - rq.Bottom)
        Dim rdu1 As Rectangle = New Rectangle(ru1.X, ru1.Bottom, ru1.Width, rf.Bottom - marg - ru1.Bottom)
        Dim rdu2 As Rectangle = New Rectangle(ru2.X, ru2.Bottom, ru2.Width, rf.Bottom - marg - ru2.Bottom)

        'calcolo                        
        Dim n As Single 'rapporto metriquota m/pixel

        Dim sf As New StringFormat(StringFormatFlags.LineLimit)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        'titoli
        fo = New Font("Times new roman", CSng(rt1.Height / 4.5!), FontStyle.Regular, GraphicsUnit.Pixel)
        ' The title font is the header height divided by 4.5, e.g. 50 / 4.5 = 11.1 px, and a 1 px
        ' pen frames every cell of this table.
        pen = New Pen(Color.Black, 1.0)
        'quote
        Dim rs As RectangleF = New RectangleF(rt1.X, rt1.Y, rt1.Width, rt1.Height)
        g.DrawString("Quote", fo, br, rs, sf)
        g.DrawRectangle(pen, rt1)
        rs = New RectangleF(rq.X, rq.Y, rq.Width, rq.Height)
        g.DrawString("Pressione interstiziale u1", fo, br, rs, sf)
        g.DrawRectangle(pen, rq)
        rs = New RectangleF(ru1.X, ru1.Y, ru1.Width, ru1.Height)
        g.DrawString("Pressione interstiziale u2", fo, br, rs, sf)
        g.DrawRectangle(pen, ru1)
        rs = New RectangleF(ru2.X, ru2.Y, ru2.Width, ru2.Height)
        g.DrawString("Pressione interstiziale u3", fo, br, rs, sf)
        g.DrawRectangle(pen, ru2)

        'DISEGNO ---------------------------------------
        'Se non presenti
        If gs_numcpt <= 0 Then
            ' When gs_numcpt is zero or below, the red notice covers the full inner width under
            ' the headers, 200 px tall. Every object created so far is disposed before returning.
            rs = New RectangleF(rt1.X, rt1.Bottom, rf.Width - marg * 2, 200)
            g.DrawString("Dati non inseriti", fo, Brushes.Red, rs, sf)
            g.DrawRectangle(pen, Rectangle.Round(rs))
            fo.Dispose()
            pen.Dispose()
            br.Dispose()
            lp.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        fo.Dispose()
        pen.Dispose()

        'calcolo rapporto tra metri e pixel
        n = rt2.Height / (gs_quosup(0) - gs_zcpt(0) + Ceiling(((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2)) * 2)

        ' n, just above, is pixels per metre. It covers the span from gs_quosup(0) to the first
        ' reading, plus the reading span rounded up to whole 2 m bands. E.g. gs_quosup(0) = 0 and
        ' gs_zcpt from 0 to -9 give Ceiling(4.5) = 5 bands, i.e. 10 m, and a 500 px body gives n =
        ' 50. The label font follows the same gs_pascal rule as the density table.
        If gs_pascal <= 0.5 Then
            fo = New Font("Times new roman", 8, FontStyle.Regular, GraphicsUnit.Pixel)
        Else
            fo = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        End If

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near

        'griglie
        For i = 0 To CInt(Ceiling(((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2)) - 1)
            ' A y coordinate is the body top minus elevation times n, so elevation 0 sits at the
            ' top and negative elevations go down. Band i is labelled gs_zcpt(0) - 2i, is 2n tall,
            ' and has a line on its top edge. In the example, the bands start at top + 0, 100,
            ' 200, 300 and 400 px and are labelled 0.00 to -8.00.
            rs = New RectangleF(rt2.Left, rt2.Top - (gs_zcpt(0) - 2 * i) * n, rt2.Width, 2 * n)
            g.DrawString(String.Format("{0:N2}", gs_zcpt(0) - 2 * i), fo, br, rs, sf)
            g.DrawLine(lp, rs.Left, rs.Top, rs.Right, rs.Top)
        Next
        fo.Dispose()

        pen = New Pen(Color.Black, 1.0)
        g.DrawRectangle(pen, rt2)

        'pressioni interstiziali--------------

        'Disegno la pressione interstiziale 1
        Dim rd As RectangleF = New RectangleF(rt2.Right, rt2.Top, rqu1.Width, rqu1.Height)
        ' Each pressure column gets a diagonal white-to-colour gradient background, then its
        ' profile, then its frame, so the frame is drawn last over the curve. The rectangle is
        ' rounded back to integers for the plotting routine.
        Dim br2 As Brush = New LinearGradientBrush(rd, Color.White, Color.FromArgb(255, 85, 194, 253), LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br2, rd)
        br2.Dispose()
        DisegnaGraficoU1(gs_u1, System.Drawing.Rectangle.Round(rd), g)
        g.DrawRectangle(pen, rd.Left, rd.Top, rd.Width, rd.Height)

        'Disegno la pressione interstiziale 2
        rd = New RectangleF(rqu1.Right, rqu1.Top, rdu1.Width, rdu1.Height)
        ' Columns two and three follow the same order, each starting at the previous body's right
        ' edge.
        br2 = New LinearGradientBrush(rd, Color.White, Color.Coral, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br2, rd)
        br2.Dispose()
        DisegnaGraficoU2(gs_u2, System.Drawing.Rectangle.Round(rd), g)
        g.DrawRectangle(pen, rd.Left, rd.Top, rd.Width, rd.Height)

        'Disegno la pressione interstiziale 3
        rd = New RectangleF(rdu1.Right, rdu1.Top, rdu2.Width, rdu2.Height)
        br2 = New LinearGradientBrush(rd, Color.White, Color.FromArgb(255, 255, 255, 91), LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br2, rd)
        br2.Dispose()
        DisegnaGraficoU3(gs_u3, System.Drawing.Rectangle.Round(rd), g)
        g.DrawRectangle(pen, rd.Left, rd.Top, rd.Width, rd.Height)
        pen.Dispose()
        br.Dispose()
        lp.Dispose()
        sf.Dispose()

    End Sub

    'disegna il grafico delle pressioni interstiziali
    Private Sub DisegnaGraficoU1(ByVal u() As Double, ByVal rd As Rectangle, ByVal g As System.Drawing.Graphics)
        ' Plots one pressure profile against elevation inside rd. The horizontal scale comes from
        ' the largest reading. The vertical scale repeats DisegnaU's formula with rd's height,
        ' which equals the depth body's height, so each point lines up with the depth labels.
        Dim fm As Font
        Dim i As Integer, max As Integer
        Dim p As Pen
        Dim tp As PointF
        Dim pascal As Single, maxp As Double
        Dim sf As StringFormat

        ' The maximum is taken over the first gs_numcpt entries of gs_u1, each multiplied by
        ' umis_tens_moltMPa. If the maximum is not positive nothing is drawn, which also keeps the
        ' width division below away from a zero or negative scale.
        maxp = gs_u1(0) * umis_tens_moltMPa
        For i = 1 To gs_numcpt - 1
            If gs_u1(i) * umis_tens_moltMPa > maxp Then maxp = gs_u1(i) * umis_tens_moltMPa
        Next
        If maxp <= 0 Then Exit Sub
        pascal = CSng(rd.Width / maxp)      'rapporto piezometri (m) su metriquota2
        ' pascal is pixels per scaled pressure unit, so the largest reading reaches rd's right
        ' edge; e.g. a maximum of 0.35 in a 233 px column gives about 665.7 px per unit.
        Dim metpas As Single = rd.Height / (gs_quosup(0) - gs_zcpt(0) + Ceiling(((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2)) * 2)
        'griglia piezometri------------------------------------------------------------
        max = CInt(Floor(maxp / 0.1))
        ' There is one vertical grid line per 0.1 of scaled pressure, rounded down and capped at
        ' 10. A maximum of 0.35 gives 3 lines, at about 67, 133 and 200 px from the left. A
        ' maximum of 2.5 still gives only 10 lines, the last at 1.0.
        max = Math.Min(max, 10)
        p = New Pen(Color.Black, 0.1)
        'allineamento della stringa:
        sf = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        ' The label font is a fixed 3 mm, independent of rd's size.
        fm = New Font("Times new roman", 3, FontStyle.Regular, GraphicsUnit.Millimeter)
        'semplificazione per disegnare la scrittura sulla tabella
        For i = 1 To max
            ' Grid lines start an eighth of rd's width below the top, leaving a band for the
            ' labels, whose tops sit a sixty-fourth of the width below the top. A label is skipped
            ' when its x is within a fortieth of the width from the right edge (5.8 px for a 233
            ' px column), so it is not cut off.
            g.DrawLine(p, rd.Left + i * 0.1! * pascal, rd.Top + rd.Width / 8!, rd.Left + i * 0.1! * pascal, rd.Bottom)
            tp = New PointF(rd.Left + i * 0.1! * pascal, rd.Top + rd.Width * 1! / 64!)
            If rd.Right - tp.X > rd.Width * 1 / 40 Then
                g.DrawString((i * 0.1).ToString(), fm, Brushes.DarkBlue, tp, sf)
            End If
        Next
        p.Dispose()

        'disegno quote su tabella
        p = New Pen(Color.Black, 2)
        ' Each segment joins reading i to reading i + 1, using the same y rule as DisegnaU (top
        ' minus elevation times metpas). With a single reading the loop draws nothing.
        For i = 0 To gs_numcpt - 2
            g.DrawLine(p, rd.Left + CSng(u(i) * umis_tens_moltMPa) * pascal, rd.Top - CSng(gs_zcpt(i)) * metpas, rd.Left + CSng(u(i + 1) * umis_tens_moltMPa) * pascal, rd.Top - CSng(gs_zcpt(i + 1)) * metpas)
        Next
        p.Dispose()
        fm.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Same scaling, grid and plotting as DisegnaGraficoU1, except that the maximum comes from
    ''' gs_u2.
    ''' </summary>
    Private Sub DisegnaGraficoU2(ByVal u() As Double, ByVal rd As Rectangle, ByVal g As System.Drawing.Graphics)
        Dim fm As Font
        Dim i As Integer, max As Integer
        Dim p As Pen
        Dim tp As PointF
        Dim pascal As Single, maxp As Double
        Dim sf As StringFormat

        maxp = gs_u2(0) * umis_tens_moltMPa
        For i = 1 To gs_numcpt - 1
            If gs_u2(i) * umis_tens_moltMPa > maxp Then maxp = gs_u2(i) * umis_tens_moltMPa
        Next
        If maxp <= 0 Then Exit Sub
        pascal = CSng(rd.Width / maxp)      'rapporto piezometri (m) su metriquota2
        Dim metpas As Single = rd.Height / (gs_quosup(0) - gs_zcpt(0) + Ceiling(((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2)) * 2)
        'griglia piezometri------------------------------------------------------------
        max = CInt(Floor(maxp / 0.1))
        max = Math.Min(max, 10)
        p = New Pen(Color.Black, 0.1)
        'allineamento della stringa:
        sf = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        fm = New Font("Times new roman", 3, FontStyle.Regular, GraphicsUnit.Millimeter)
        'semplificazione per disegnare la scrittura sulla tabella
        For i = 1 To max
            g.DrawLine(p, rd.Left + i * 0.1! * pascal, rd.Top + rd.Width / 8!, rd.Left + i * 0.1! * pascal, rd.Bottom)
            tp = New PointF(rd.Left + i * 0.1! * pascal, rd.Top + rd.Width * 1! / 64!)
            If rd.Right - tp.X > rd.Width * 1 / 40 Then
                g.DrawString((i * 0.1).ToString(), fm, Brushes.DarkBlue, tp, sf)
            End If
        Next
        p.Dispose()

        'disegno quote su tabella
        p = New Pen(Color.Black, 2)
        For i = 0 To gs_numcpt - 2
            g.DrawLine(p, rd.Left + CSng(u(i) * umis_tens_moltMPa) * pascal, rd.Top - CSng(gs_zcpt(i)) * metpas, rd.Left + CSng(u(i + 1) * umis_tens_moltMPa) * pascal, rd.Top - CSng(gs_zcpt(i + 1)) * metpas)
        Next
        p.Dispose()
        fm.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Same scaling, grid and plotting as DisegnaGraficoU1, except that the maximum comes from
    ''' gs_u3.
    ''' </summary>
    Private Sub DisegnaGraficoU3(ByVal u() As Double, ByVal rd As Rectangle, ByVal g As System.Drawing.Graphics)
        Dim fm As Font
        Dim i As Integer, max As Integer
        Dim p As Pen
        Dim tp As PointF
        Dim pascal As Single, maxp As Double
        Dim sf As StringFormat

        maxp = gs_u3(0) * umis_tens_moltMPa
        For i = 1 To gs_numcpt - 1
            If gs_u3(i) * umis_tens_moltMPa > maxp Then maxp = gs_u3(i) * umis_tens_moltMPa
        Next
        If maxp <= 0 Then Exit Sub
        pascal = CSng(rd.Width / maxp)      'rapporto piezometri (m) su metriquota2
        Dim metpas As Single = rd.Height / (gs_quosup(0) - gs_zcpt(0) + Ceiling(((gs_zcpt(0) - gs_zcpt(gs_numcpt - 1)) / 2)) * 2)
        'griglia piezometri------------------------------------------------------------
        max = CInt(Floor(maxp / 0.1))
        max = Math.Min(max, 10)
        p = New Pen(Color.Black, 0.1)
        'allineamento della stringa:
        sf = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        fm = New Font("Times new roman", 3, FontStyle.Regular, GraphicsUnit.Millimeter)
        'semplificazione per disegnare la scrittura sulla tabella
        For i = 1 To max
            g.DrawLine(p, rd.Left + i * 0.1! * pascal, rd.Top + rd.Width / 8!, rd.Left + i * 0.1! * pascal, rd.Bottom)
            tp = New PointF(rd.Left + i * 0.1! * pascal, rd.Top + rd.Width * 1! / 64!)
            If rd.Right - tp.X > rd.Width * 1 / 40 Then
                g.DrawString((i * 0.1).ToString(), fm, Brushes.DarkBlue, tp, sf)
            End If
        Next
        p.Dispose()

        'disegno quote su tabella
        p = New Pen(Color.Black, 2)
        For i = 0 To gs_numcpt - 2
            g.DrawLine(p, rd.Left + CSng(u(i) * umis_tens_moltMPa) * pascal, rd.Top - CSng(gs_zcpt(i)) * metpas, rd.Left + CSng(u(i + 1) * umis_tens_moltMPa) * pascal, rd.Top - CSng(gs_zcpt(i + 1)) * metpas)
        Next
        p.Dispose()
        fm.Dispose()
        sf.Dispose()
    End Sub

    '------------------------------------------------------------
    ' Salva il disegno della tabella delle pressioni interstiziali
    '------------------------------------------------------------
    Public Sub SalvaDisegnoU(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        'disegno la tabella e le pressioni interstiziali in un'immagine
        Dim b As New System.Drawing.Bitmap(lar, alt)
        ' The table fills the whole bitmap, so lar and alt become rf's size. The Finally block
        ' frees the Graphics and the bitmap even if drawing or saving throws.
        Dim g As System.Drawing.Graphics = Graphics.FromImage(b)
        Try
            g.Clear(System.Drawing.Color.White)
            DisegnaU(g, New Rectangle(0, 0, lar, alt))
            b.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            g.Dispose()
            b.Dispose()
        End Try
    End Sub

End Module

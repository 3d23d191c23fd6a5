' Shows, exports, prints and copies a table of soil parameters for one penetration test; the
' shared value gs_punpro picks the SPT, CPT or DP variant in every handler. Three drawing routines
' build a title band, a header row and one row per result point from rectangle arithmetic alone,
' so one routine paints the scrolling panel, fills the bitmap for the JPEG export and renders the
' printed page, each time into the rectangle it is given. For every point the code finds the layer
' through StratoQuota, then, column by column, uses the correlation chosen for that layer and
' shows the stored result when that correlation's flag is set. The clipboard routines walk the
' same shared arrays into a string grid for MideVan.AppAppunti.CSVCopia2, and all of them expect
' gs_numris, gs_risz and the per-point result arrays to be filled already.
Imports System.Drawing.Imaging

Public Class Risultati_utente


    ''' <summary>
    ''' Creates the designer controls first, then passes the finished form and the value 96 to
    ''' MideVan.WGui.ScalaFontDpi. The order matters because the child controls, among them the
    ''' drawing panel foglio and the toolbar buttons handled below, exist only after
    ''' InitializeComponent has run. Any call that works on those controls therefore has to follow
    ''' it.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent().
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub

    ''' <summary>
    ''' Sizes the scrollable area of foglio before the form is first shown. The panel's Paint
    ''' handler and the JPEG export both draw into a rectangle of exactly AutoScrollMinSize, so this
    ''' one size sets the scroll range and also the geometry of the whole table. The height is 300
    ''' pixels plus 30 per result point: 10 points give 600, and with gs_numris at 0 it stays at
    ''' 300. The size is set only here, so later changes to gs_numris are not reflected until the
    ''' form is loaded again.
    ''' </summary>
    Private Sub Risultati_utente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' DP gets a width of 850 pixels, while SPT and CPT get 950. Only the width depends on the
        ' test; the height rule is the same for all three.
        If gs_punpro = TipoProva.dp Then
            foglio.AutoScrollMinSize = New Size(850, 300 + (30 * gs_numris))
        Else
            foglio.AutoScrollMinSize = New Size(950, 300 + (30 * gs_numris))
        End If


    End Sub

    ''' <summary>
    ''' Repaints the panel whenever Windows asks for it, including after every scroll and after the
    ''' Invalidate in the Resize handler. All drawing happens through the routine for the current
    ''' test, which always receives a fresh rectangle built from the current scroll state.
    ''' </summary>
    Private Sub foglio_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint

        ' AutoScrollPosition is zero or negative once the panel has been scrolled, so putting the
        ' table's origin there shifts the whole drawing up or left by the scrolled amount. The
        ' size is always the full virtual size set in Load, so the table does not stretch when the
        ' panel is larger than that size.
        Dim rf As Rectangle = New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)

        ' The test type is checked in the same order as in every other handler. A gs_punpro value
        ' outside the three tested values leaves the panel unpainted.
        If gs_punpro = TipoProva.spt Then
            Call DisegnaSptUtente(e.Graphics, rf)

        ElseIf gs_punpro = TipoProva.cpt Then
            Call DisegnaCptUtente(e.Graphics, rf)

        ElseIf gs_punpro = TipoProva.dp Then
            Call DisegnaDpUtente(e.Graphics, rf)
        End If
    End Sub

    ''' <summary>
    ''' Invalidates the whole panel after any size change, so the newly exposed area is painted
    ''' together with the rest. The table geometry itself comes from AutoScrollMinSize and not from
    ''' the client size, so the layout is unchanged and only the visible part differs.
    ''' </summary>
    Private Sub foglio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize

        Call foglio.Invalidate()

    End Sub

    ''' <summary>
    ''' Draws the SPT results table into rf on g, computing every rectangle from rf alone; the same
    ''' call serves the panel, the bitmap export and the printed page. The work runs in a fixed
    ''' order: layout, title band with an optional demo notice, colored header cells, then either
    ''' the "Calcoli non eseguiti" notice or one column loop after another over all gs_numris
    ''' points. The first column loop stores the layer index of each point in qstr, and every later
    ''' loop reads it for shading and for picking the correlation. The brushes, pens and font kept
    ''' in its locals are disposed on both exit paths.
    ''' </summary>
    Private Sub DisegnaSptUtente(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim bgr As Rectangle    'Rettangolo area intestazione generale
        Dim brs As Rectangle    'Rettangolo intestazione quote
        Dim brci As Rectangle   'Rettangolo intestazione numero strato
        Dim brcc As Rectangle   'Rettangolo intestazione Nspt
        ' Row height in pixels. It is zero when there are no results, in which case no row loop
        ' runs.
        Dim ri As Integer       'Altezza riga stratigrafica
        Dim rq As Rectangle     'Rettangolo densità relativa
        Dim rh As Rectangle     'Rettangolo angolo di attrito
        Dim [me] As Rectangle   'Rettangolo modulo elastico
        Dim mos As Rectangle    'Rettangolo modulo di taglio iniziale
        Dim ru As Rectangle     'Rettangolo resistenza non drenata Cu
        Dim mel As Rectangle    'Rettangolo modulo edometrico
        Dim liq As Rectangle    'Rettangolo liquefazione
        Dim ssk As Rectangle    'Rettangolo young non drenato
        Dim vs As Rectangle     'Rettangolo velocità onde di taglio
        Dim col_quote As Rectangle      'Colonna quote
        Dim col_strato As Rectangle     'Colonna numero strato
        Dim col_nspt As Rectangle       'Colonna Nspt
        Dim col_dr As Rectangle         'Colonna densità relativa
        Dim col_fi As Rectangle         'Colonna angolo di attrito
        Dim col_e As Rectangle          'Colonna modulo elastico
        Dim col_g As Rectangle          'Colonna modulo di taglio
        Dim col_cu As Rectangle         'Colonna resistenza non drenata
        Dim col_m As Rectangle          'Colonna modulo edometrico
        Dim col_liq As Rectangle        'Colonna liquefazione
        Dim col_eu As Rectangle         'Colonna young non drenato
        Dim col_vs As Rectangle         'Colonna velocità onde di taglio
        ' Height of both the title band and the header row: 100 pixels when there are results, a
        ' third of rf's height otherwise.
        Dim [dim] As Integer    'Dimensione in pixel
        ' Gap in pixels around and between the bands: 10 with results, 0 without.
        Dim spazio As Integer   'Spazio tra le aree
        Dim font As Font        'Font del testo
        Dim br As Brush         'Riempimento rettangoli
        Dim crb As Brush        'Riempimento testo intestazione
        Dim penna As Pen        'Penna del testo
        Dim pen1 As Pen         'Penna cornice intestazione
        Dim ns As Integer                          'Contatore degli strati
        ' Layer index of the previous row, used so that a layer label is written only on the first
        ' row of each layer.
        Dim nstr_old As Integer                    'Memorizza lo stato precedente
        ' These arrays are declared with upper bound gs_numris, one more slot than the loops use;
        ' only indexes 0 to gs_numris - 1 are ever written or read.
        Dim nsptstr(gs_numris) As Double           'Valore di Nspt dello strato
        Dim qstr(gs_numris) As Double              'Quote degli strati
        ' Text buffer per point shared by several value columns. Each matching Select Case branch
        ' overwrites the entry before the draw call that follows it.
        Dim rdr(gs_numris) As String               'Risultati da scrivere
        ' Not allocated at declaration; the liquefaction loop and the Vs loop each ReDim their
        ' array just before they run.
        Dim liqr() As Double                       'Risultati liquefazione
        Dim vsr() As Double                        'Risultati velocità onde taglio
        Dim rfs As RectangleF  'Rettangolo dove scrivere testo


        'CALCOLO DELLE GRANDEZZE PER IL DISEGNO
        If gs_numris <= 0 Then
            ' With no results, the title and header are each a third of rf's height and touch each
            ' other without gaps. Assigning the Double quotient to an Integer rounds it, so a 300
            ' pixel panel gives 100.
            [dim] = rf.Height / 3
            spazio = 0
            ri = 0
        Else
            ' With results, the bands have fixed sizes: a 100 pixel title and header, with 10
            ' pixel gaps. The gap value is derived as a tenth of the band height.
            [dim] = 100
            spazio = [dim] / 10
            ' The rows share what remains after two bands and three gaps, 230 pixels in all, and
            ' Int truncates the share so that the rows never reach below rf. For the 10-point
            ' panel, rf is 600 high, so ri = Int(370 / 10) = 37. Dividing by gs_numris is only
            ' reached in this branch, where it is positive.
            ri = Int((rf.Height - 2 * [dim] - 3 * spazio) / gs_numris)
        End If
        ' The rectangles below lay out the page. bgr spans rf minus one gap on each side. The
        ' first three header cells are a sixteenth of bgr's width each, and the nine value cells
        ' split the rest, with vs taking whatever rounding leaves so that the row ends exactly at
        ' bgr.Right. For the 950 pixel panel, bgr is 930 wide from X 10, the narrow cells are 58
        ' wide and end at 184, and the nine share 756 at 84 each. Every column runs from the
        ' bottom of its header down to one gap above rf.Bottom.
        crb = New SolidBrush(Color.DarkBlue)
        pen1 = New Pen(Color.DarkBlue)


        'Intestazione generale
        bgr = New Rectangle(rf.X + spazio, rf.Y + spazio, rf.Width - 2 * spazio, [dim])
        'Intestazione quote
        brs = New Rectangle(bgr.X, bgr.Bottom + spazio, bgr.Width / 16, [dim])
        'Intestazione numero strato
        brci = New Rectangle(brs.Right, brs.Top, bgr.Width / 16, brs.Height)
        'Intestazione Nspt
        brcc = New Rectangle(brci.Right, brs.Top, bgr.Width / 16, brs.Height)
        'intestazione 1
        rq = New Rectangle(brcc.Right, brs.Top, (bgr.Right - brcc.Right) / 9, brs.Height)
        'intestazione 2
        rh = New Rectangle(rq.Right, brs.Top, (bgr.Right - brcc.Right) / 9, brs.Height)
        'intestazione 3
        [me] = New Rectangle(rh.Right, brs.Top, (bgr.Right - brcc.Right) / 9, brs.Height)
        'intestazione 4
        mos = New Rectangle([me].Right, brs.Top, (bgr.Right - brcc.Right) / 9, brs.Height)
        'intestazione 5
        ru = New Rectangle(mos.Right, brs.Top, (bgr.Right - brcc.Right) / 9, brs.Height)
        'intestazione 6
        mel = New Rectangle(ru.Right, brs.Top, (bgr.Right - brcc.Right) / 9, brs.Height)
        'intestazione 7
        liq = New Rectangle(mel.Right, brs.Top, (bgr.Right - brcc.Right) / 9, brs.Height)
        'intestazione 8
        ssk = New Rectangle(liq.Right, brs.Top, (bgr.Right - brcc.Right) / 9, brs.Height)
        'intestazione 9
        vs = New Rectangle(ssk.Right, brs.Top, bgr.Right - ssk.Right, brs.Height)
        'colonna delle quote
        col_quote = New Rectangle(brs.X, brs.Bottom, brs.Width, rf.Bottom - spazio - brs.Bottom)
        'colonna numero strato
        col_strato = New Rectangle(brci.X, brci.Bottom, brci.Width, rf.Bottom - spazio - brci.Bottom)
        'colonna Nspt
        col_nspt = New Rectangle(brcc.X, brcc.Bottom, brcc.Width, rf.Bottom - spazio - brcc.Bottom)
        'colonna intestazione 1
        col_dr = New Rectangle(rq.X, rq.Bottom, rq.Width, rf.Bottom - spazio - rq.Bottom)
        'colonna intestazione 2
        col_fi = New Rectangle(rh.X, rh.Bottom, rh.Width, rf.Bottom - spazio - rh.Bottom)
        'colonna intestazione 3
        col_e = New Rectangle([me].X, [me].Bottom, [me].Width, rf.Bottom - spazio - [me].Bottom)
        'colonna intestazione 4
        col_g = New Rectangle(mos.X, mos.Bottom, mos.Width, rf.Bottom - spazio - mos.Bottom)
        'colonna intestazione 5
        col_cu = New Rectangle(ru.X, ru.Bottom, ru.Width, rf.Bottom - spazio - ru.Bottom)
        'colonna intestazione 6
        col_m = New Rectangle(mel.X, mel.Bottom, mel.Width, rf.Bottom - spazio - mel.Bottom)
        'colonna intestazione 7
        col_liq = New Rectangle(liq.X, liq.Bottom, liq.Width, rf.Bottom - spazio - liq.Bottom)
        'colonna intestazione 8
        col_eu = New Rectangle(ssk.X, ssk.Bottom, ssk.Width, rf.Bottom - spazio - ssk.Bottom)
        'Colonna intestazione 9
        col_vs = New Rectangle(vs.X, vs.Bottom, vs.Width, rf.Bottom - spazio - vs.Bottom)


        'Creazione dello stringFormat per l'avvolgimento del testo
        Dim formatoTestoCentrato As New StringFormat(StringFormatFlags.LineLimit)


        'DISEGNO DELLO SFONDO E DELLE CORNICI
        penna = New Pen(Color.Black, 1)
        ' Title background: a diagonal gradient from the header blue at bgr's top-left corner to
        ' white at its bottom-right. The brush is bound to bgr's bounds, so it is used for this
        ' single fill and freed at once.
        br = New Drawing2D.LinearGradientBrush(bgr, Color.FromArgb(255, 137, 172, 228), _
                                               Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, bgr)
        br.Dispose()
        ' Title font is a third of the band height, about 33 pixels for the 100 pixel band.
        ' GraphicsUnit.Pixel sizes the text in the same units as the rectangles around it rather
        ' than in points.
        font = New Font("Times new roman", bgr.Height / 3, FontStyle.Regular, GraphicsUnit.Pixel)
        formatoTestoCentrato.Alignment = StringAlignment.Center
        formatoTestoCentrato.LineAlignment = StringAlignment.Center
        ' rfs keeps the title rectangle after this call. The demo notice below reuses it, so the
        ' notice lands inside the same band.
        rfs = New RectangleF(bgr.X, bgr.Y, bgr.Width, bgr.Height)
        g.DrawString("Risultati per la prova S.P.T.", font, crb, rfs, formatoTestoCentrato)
        font.Dispose()

        ' The border is drawn after the fill and the text so that neither covers it.
        g.DrawRectangle(penna, bgr)

        'Se la versione demo è attiva disegno la scritta che lo segnala e continuo
        font = New Font("Times new roman", bgr.Height / 7, FontStyle.Regular, GraphicsUnit.Pixel)
        penna.Dispose()
        penna = New Pen(Color.Black, 1)
        ' The demo notice uses the smaller header font and sits at the bottom edge of the title
        ' band (LineAlignment Far), below the centred title. g_dp.DemoAttiva is read on every
        ' repaint, so the notice follows its current value.
        If g_dp.DemoAttiva Then
            formatoTestoCentrato.Alignment = StringAlignment.Center
            formatoTestoCentrato.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rfs, formatoTestoCentrato)
        End If

        ' Alignment is reset whether or not the demo branch ran. Otherwise LineAlignment could
        ' still be Far, and every header and value cell below would hug the bottom of its box.
        formatoTestoCentrato.Alignment = StringAlignment.Center
        formatoTestoCentrato.LineAlignment = StringAlignment.Center

        'Intestazione quote
        br = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        ' Header cells use the font of about 14 pixels (a seventh of 100) and wrap their labels
        ' inside the cell. The LineLimit flag lays out only lines that fit completely, so a long
        ' label in a narrow cell loses its last line instead of spilling over the border.
        rfs = New RectangleF(brs.X, brs.Y, brs.Width, brs.Height)
        ' The three narrow header cells share the blue that the title gradient starts from; br is
        ' created once for all three and replaced only when the color changes.
        g.FillRectangle(br, rfs)
        g.DrawString("Quote", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, brs)
        'Intestazione numero strato
        rfs = New RectangleF(brci.X, brci.Y, brci.Width, brci.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Numero strato", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, brci)
        'Intestazione SPT
        rfs = New RectangleF(brcc.X, brcc.Y, brcc.Width, brcc.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Nspt", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, brcc)
        'Intestazione densità relativa
        br.Dispose()
        ' From here on, each value column has its own color. The value loops reuse the same color
        ' for their shaded rows, so the header and the cells of one quantity match.
        br = New SolidBrush(Color.FromArgb(255, 133, 213, 170))
        rfs = New RectangleF(rq.X, rq.Y, rq.Width, rq.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Densità relativa [%]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, rq)
        'Intestazione angolo di attrito
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 187, 232, 140))
        rfs = New RectangleF(rh.X, rh.Y, rh.Width, rh.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Angolo d'attrito [gradi]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, rh)
        'Intestazione modulo elastico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 220, 243, 122))
        rfs = New RectangleF([me].X, [me].Y, [me].Width, [me].Height)
        g.FillRectangle(br, rfs)
        ' The stress unit comes from umis_tens_scritta. The values in these columns are drawn as
        ' stored, with no unit factor applied in this method.
        g.DrawString("Modulo elastico " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, [me])
        'Intestazione modulo di taglio
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 255, 102))
        rfs = New RectangleF(mos.X, mos.Y, mos.Width, mos.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Modulo di taglio " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, mos)
        'Intestazione coesione non drenata
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 231, 110))
        rfs = New RectangleF(ru.X, ru.Y, ru.Width, ru.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Coesione non drenata " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, ru)
        'Intestazione modulo edometrico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 200, 120))
        rfs = New RectangleF(mel.X, mel.Y, mel.Width, mel.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Modulo edometrico " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, mel)
        'Intestazione grado di liquefazione
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 162, 135))
        rfs = New RectangleF(liq.X, liq.Y, liq.Width, liq.Height)
        g.FillRectangle(br, rfs)
        ' The liquefaction column has a dimensionless header and its own coral fill; its values
        ' are drawn with two decimals further down.
        g.DrawString("Potenziale di liquefazione [-]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, liq)
        'Intestazione modulo elastico non drenato
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 145, 169))
        rfs = New RectangleF(ssk.X, ssk.Y, ssk.Width, ssk.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Mod. elas non dren. " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, ssk)
        'intestazione velocità onde di taglio
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 133, 193))
        rfs = New RectangleF(vs.X, vs.Y, vs.Width, vs.Height)
        g.FillRectangle(br, rfs)
        ' vs takes the remaining width computed earlier, so its heading wraps in a cell that can
        ' be a few pixels wider or narrower than the other eight.
        g.DrawString("Veloc. onde taglio [m/s]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, vs)

        'Se non sono stati eseguiti calcoli scrivi questo e basta
        If gs_numris <= 0 Then
            ' The notice goes in a fixed 200 pixel box directly under the header, spanning the
            ' whole title width. With no results the bands touch, so on a 300 pixel panel the box
            ' starts at Y 200.
            rfs = New RectangleF(brs.X, brs.Bottom, bgr.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
            ' This exit path disposes the same objects as the normal end of the method. A change
            ' to the set of objects created above has to be mirrored in both places.
            br.Dispose()
            crb.Dispose()
            pen1.Dispose()
            penna.Dispose()
            font.Dispose()
            Exit Sub
        End If

        'ESEGUE I VALORI
        font.Dispose()
        ' Values use a fixed 15 pixel font, whatever the row height ri. With the 37 pixel rows of
        ' a 10-point panel, each value fits on one line.
        font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        br.Dispose()
        ' The shaded rows of the three leading columns use the header blue, matching their
        ' headers.
        br = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        formatoTestoCentrato.Alignment = StringAlignment.Center
        formatoTestoCentrato.LineAlignment = StringAlignment.Center

        'Colonna quote e strati
        For ns = 0 To gs_numris - 1
            ' This loop fills qstr for every point before any other column is drawn. All later
            ' loops read qstr(ns), so moving this step after them would leave them with zero
            ' indexes. The layer column shows the index plus one, so index 0 appears as "Strato
            ' 1".
            qstr(ns) = StratoQuota(gs_risz(ns))
            ' The blow count for each depth is computed in the same pass and is read only by the
            ' Nspt loop.
            nsptstr(ns) = CalcNSptQuota(gs_risz(ns))
            ' Row ns starts ns * ri below the column top; with ri at 37, the fourth point (ns 3)
            ' starts 111 pixels down. The row's width is the column's width, so the text is
            ' centred within the column.
            rfs = New RectangleF(col_quote.Left, col_quote.Top + (ns * ri), col_quote.Width, ri)
            ' Rows whose layer index is odd are shaded, so consecutive layers alternate between
            ' plain and filled bands. With layer indexes 0, 0, 1, 1, 2, only the third and fourth
            ' rows are filled. Mod on a whole-number Double gives 1 for odd values.
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' Depths are drawn with two decimals and the current culture's separators, for example
            ' 3.25 or 12.00.
            g.DrawString(String.Format("{0:N2}", gs_risz(ns)), font, crb, rfs, formatoTestoCentrato)
            ' Rectangle.Round turns the float cell into the integer rectangle passed to
            ' DrawRectangle. The border comes after the fill so the fill does not cover it.
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna numero strato
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_strato.Left, col_strato.Top + (ns * ri), col_strato.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The first row always reads "Strato 1" and records index 0. After that, a label
            ' appears only on a row whose layer index differs from the row above, and the other
            ' rows of a layer stay blank. For indexes 0, 0, 1, 1, 2 the labels are "Strato 1",
            ' blank, "Strato 2", blank, "Strato 3".
            If ns = 0 Then
                g.DrawString("Strato 1", font, crb, rfs, formatoTestoCentrato)
                nstr_old = 0
            Else
                If qstr(ns) <> nstr_old Then
                    ' In VB, + binds more tightly than &, so the index is incremented before it is
                    ' joined to the text: index 2 gives "Strato 3".
                    g.DrawString("Strato " & qstr(ns) + 1, font, crb, rfs, formatoTestoCentrato)
                End If
                ' Updated on every row, so each comparison looks only at the row directly above.
                nstr_old = qstr(ns)
            End If
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'colonna Nspt
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_nspt.Left, col_nspt.Top + (ns * ri), col_nspt.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The blow count is drawn with one decimal, for example 12.5.
            g.DrawString(String.Format("{0:N1}", nsptstr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna Dr
        br.Dispose()
        ' Each column from here on replaces br with its own color before its loop starts, and
        ' disposes the previous brush first.
        br = New SolidBrush(Color.FromArgb(255, 133, 213, 170))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_dr.Left, col_dr.Top + (ns * ri), col_dr.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The correlation comes from gs_spt_dr indexed by the point's layer, so every point of
            ' one layer uses the same correlation. The value comes from the result array indexed
            ' by the point itself. Each named case shows a value only when its flag is set; the
            ' nessun case and a cleared flag both give "Non calcolato".
            Select Case gs_spt_dr(qstr(ns))
                Case DrCorrelSPT.bazara
                    If gs_spt_dr_bazara Then
                        ' Assigning the Double to the String entry uses VB's default conversion
                        ' with the current culture, so the stored number becomes text at this
                        ' point.
                        rdr(ns) = gs_risspt_dr_bazara(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case DrCorrelSPT.cubish
                    If gs_spt_dr_cubish Then
                        rdr(ns) = gs_risspt_dr_cubish(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case DrCorrelSPT.gibhol
                    If gs_spt_dr_gibhol Then
                        rdr(ns) = gs_risspt_dr_gibhol(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case DrCorrelSPT.meyerh
                    If gs_spt_dr_meyerh Then
                        rdr(ns) = gs_risspt_dr_meyerh(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case DrCorrelSPT.nessun
                    rdr(ns) = "Non calcolato"
                Case DrCorrelSPT.scmeze
                    If gs_spt_dr_scmeze Then
                        rdr(ns) = gs_risspt_dr_scmeze(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case DrCorrelSPT.skempt
                    If gs_spt_dr_skempt Then
                        rdr(ns) = gs_risspt_dr_skempt(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
            End Select
            ' rdr(ns) is a String, and a String is not reformatted by the N0 pattern, so the text
            ' is drawn exactly as stored, "Non calcolato" included.
            g.DrawString(String.Format("{0:N0}", rdr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna FI
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 187, 232, 140))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_fi.Left, col_fi.Top + (ns * ri), col_fi.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' Same scheme for the friction angle, chosen per layer through gs_spt_fi. Each case
            ' pairs one enum member with one flag and one result array, so adding a correlation
            ' means adding that triple here, in the DP table and in both copy routines.
            Select Case gs_spt_fi(qstr(ns))
                Case FiCorrelSPT.demello
                    If gs_spt_fi_demello Then
                        rdr(ns) = gs_risspt_fi_demello(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.hathuc
                    If gs_spt_fi_hatuch Then
                        rdr(ns) = gs_risspt_fi_hatuch(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.malcev
                    If gs_spt_fi_malcev Then
                        rdr(ns) = gs_risspt_fi_malcev(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.meyer1
                    If gs_spt_fi_meyer1 Then
                        rdr(ns) = gs_risspt_fi_meyer1(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.meyer2
                    If gs_spt_fi_meyer2 Then
                        rdr(ns) = gs_risspt_fi_meyer2(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.mitchell
                    If gs_spt_fi_mitchel Then
                        rdr(ns) = gs_risspt_fi_mitchel(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.nessun
                    rdr(ns) = "Non calcolato"
                Case FiCorrelSPT.owasiwas
                    If gs_spt_fi_owaiwa Then
                        rdr(ns) = gs_risspt_fi_owaiwa(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.pechans
                    If gs_spt_fi_peckhan Then
                        rdr(ns) = gs_risspt_fi_peckhan(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.schm75
                    If gs_spt_fi_schmer75 Then
                        rdr(ns) = gs_risspt_fi_schmer75(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.schm78
                    If gs_spt_fi_schmer78 Then
                        rdr(ns) = gs_risspt_fi_schmer78(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.shifukJNR
                    If gs_spt_fi_shifukjnr Then
                        rdr(ns) = gs_risspt_fi_shifukjnr(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.shifukRBS
                    If gs_spt_fi_shifukrbs Then
                        rdr(ns) = gs_risspt_fi_shifukrbs(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelSPT.sowers
                    If gs_spt_fi_sowers Then
                        rdr(ns) = gs_risspt_fi_sowers(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If

            End Select
            ' Drawn through the same String buffer as the Dr column, so the angle shows the digits
            ' of its default conversion.
            g.DrawString(String.Format("{0:N0}", rdr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna modulo elastico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 220, 243, 122))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_e.Left, col_e.Top + (ns * ri), col_e.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' For burbur and stroud the result is a range. Both ends are drawn as "min - max" when
            ' they differ, and as a single value when they are equal. These values reach
            ' String.Format as numbers, so N0 rounds them to whole numbers with group separators;
            ' in an English culture, 12000.4 and 15000 give "12,000 - 15,000".
            Select Case gs_spt_e(qstr(ns))
                Case ECorrelSPT.burbur
                    If gs_spt_e_burbur Then
                        If gs_risspt_emin_burbur(ns) <> gs_risspt_emax_burbur(ns) Then
                            g.DrawString(String.Format("{0:N0} - {1:N0}", gs_risspt_emin_burbur(ns), gs_risspt_emax_burbur(ns)),
                                         font, crb, rfs, formatoTestoCentrato)
                        Else
                            g.DrawString(String.Format("{0:N0}", gs_risspt_emin_burbur(ns)), font, crb, rfs, formatoTestoCentrato)
                        End If
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelSPT.dapoll
                    If gs_spt_e_dapoll Then
                        ' The single-value correlations of this column draw the rounded number
                        ' straight away, without going through rdr.
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_dapoll(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelSPT.jamiol
                    If gs_spt_e_jamiol Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_jamiol(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If

                ' An explicit nessun choice draws the same text as a correlation whose flag is
                ' cleared.
                Case ECorrelSPT.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                Case ECorrelSPT.schmen
                    If gs_spt_e_scmenz Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_scmenz(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelSPT.schmer
                    If gs_spt_e_schmer Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_schmer(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelSPT.stroud
                    If gs_spt_e_stroud Then
                        If gs_risspt_emin_stroud(ns) <> gs_risspt_emax_stroud(ns) Then
                            g.DrawString(String.Format("{0:N0} - {1:N0}", gs_risspt_emin_stroud(ns), gs_risspt_emax_stroud(ns)), font, crb, rfs, formatoTestoCentrato)
                        Else
                            g.DrawString(String.Format("{0:N0}", gs_risspt_emin_stroud(ns)), font, crb, rfs, formatoTestoCentrato)
                        End If
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If

                Case ECorrelSPT.tornag
                    If gs_spt_e_tornag Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_tornag(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelSPT.webb
                    If gs_spt_e_webb Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_webb(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
            End Select
            ' When the layer's choice matches none of the cases, no text is drawn in this column,
            ' but the border still is.
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna modulo di taglio
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 255, 102))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_g.Left, col_g.Top + (ns * ri), col_g.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The shear modulus goes back to the rdr buffer, so its values appear in their default
            ' text form and not rounded by N0.
            Select Case gs_spt_g(qstr(ns))
                Case GCorrelSPT.crespvan
                    If gs_spt_g_crespvan Then
                        rdr(ns) = gs_risspt_g_crespvan(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case GCorrelSPT.nessun
                    rdr(ns) = "Non calcolato"
                Case GCorrelSPT.ohsaiwas
                    If gs_spt_g_ohsaiwas Then
                        rdr(ns) = gs_risspt_g_ohsaiwas(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case GCorrelSPT.ohtagoto
                    If gs_spt_g_othagoto Then
                        rdr(ns) = gs_risspt_g_othagoto(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna resistenza non drenata Cu
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 231, 110))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_cu.Left, col_cu.Top + (ns * ri), col_cu.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' Cu values are drawn directly as numbers with three decimals, for example 0.125, so
            ' they are rounded here.
            Select Case gs_spt_cu(qstr(ns))
                Case CuCorrelSPT.dm7
                    If gs_spt_cu_dm7 Then
                        g.DrawString(String.Format("{0:N3}", gs_risspt_cu_dm7(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case CuCorrelSPT.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                Case CuCorrelSPT.sanglerat
                    If gs_spt_cu_sanglerat Then
                        g.DrawString(String.Format("{0:N3}", gs_risspt_cu_sanglerat(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case CuCorrelSPT.shiofuk
                    If gs_spt_cu_shioifu Then
                        g.DrawString(String.Format("{0:N3}", gs_risspt_cu_shioifu(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case CuCorrelSPT.terzpeck
                    If gs_spt_cu_terpeck Then
                        g.DrawString(String.Format("{0:N3}", gs_risspt_cu_terpeck(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
            End Select
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna modulo edometrico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 200, 120))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_m.Left, col_m.Top + (ns * ri), col_m.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The edometric modulus has two named correlations plus nessun, and uses the rdr
            ' buffer like Dr and G.
            Select Case gs_spt_m(qstr(ns))
                Case MCorrelSPT.farrent
                    If gs_spt_m_farrent Then
                        rdr(ns) = gs_risspt_m_farrent(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case MCorrelSPT.menzmal
                    If gs_spt_m_menzmal Then
                        rdr(ns) = gs_risspt_m_menzmal(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case MCorrelSPT.nessun
                    rdr(ns) = "Non calcolato"
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna liquefazione
        ReDim liqr(gs_numris)
        ' liqr is allocated just before this loop with upper bound gs_numris. It holds a numeric
        ' copy of each value that is drawn, and the value is shown with two decimals.
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 162, 135))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_liq.Left, col_liq.Top + (ns * ri), col_liq.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If

            ' The liquefaction result arrays are read by point index, like every other column,
            ' while the correlation is again chosen per layer.
            Select Case gs_spt_liq(qstr(ns))
                Case LiqCorrelSPT.iwasaki
                    If gs_spt_liq_iwa Then
                        liqr(ns) = gs_liq_fi_iwa(ns)
                        g.DrawString(String.Format("{0:N2}", liqr(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case LiqCorrelSPT.seed
                    If gs_spt_liq_see Then
                        liqr(ns) = gs_liq_fi_see(ns)
                        g.DrawString(String.Format("{0:N2}", liqr(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case LiqCorrelSPT.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                Case LiqCorrelSPT.seedidriss
                    If gs_spt_liq_sid Then
                        liqr(ns) = gs_liq_fi_sid(ns)
                        g.DrawString(String.Format("{0:N2}", liqr(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case LiqCorrelSPT.tokiyoshi
                    If gs_spt_liq_tok Then
                        liqr(ns) = gs_liq_fi_tok(ns)
                        g.DrawString(String.Format("{0:N2}", liqr(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
            End Select
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna modulo elastico non drenato
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 145, 169))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_eu.Left, col_eu.Top + (ns * ri), col_eu.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' Eu builds text: a single value when both ends of the range are equal, otherwise
            ' "min-max" without spaces. Both ends come from VB's default Double conversion, so no
            ' rounding happens here.
            Select Case gs_spt_eu(qstr(ns))
                Case EuCorrelSPT.stroud
                    If gs_spt_eu_stroud Then
                        If gs_risspt_eumin_stroud(ns) = gs_risspt_eumax_stroud(ns) Then
                            rdr(ns) = gs_risspt_eumin_stroud(ns)
                        Else
                            rdr(ns) = gs_risspt_eumin_stroud(ns) & "-" & gs_risspt_eumax_stroud(ns)
                        End If
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case EuCorrelSPT.nessun
                    rdr(ns) = "Non calcolato"
            End Select
            ' The Eu text passes through unchanged, because the N0 pattern does not reformat a
            ' String.
            g.DrawString(String.Format("{0:N0}", rdr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns

        'Colonna vs
        ReDim vsr(gs_numris)
        br.Dispose()
        ' The Vs shading color is the header color of the last column, so the whole last column
        ' matches.
        br = New SolidBrush(Color.FromArgb(255, 255, 133, 193))

        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_vs.Left, col_vs.Top + (ns * ri), col_vs.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' Vs values are stored in vsr and drawn with two decimals. Only ohtgot, yosmot and
            ' nessun are handled; any other choice leaves the cell empty but bordered.
            Select Case gs_spt_vs(qstr(ns))
                Case VsCorrelSPT.ohtgot
                    If gs_spt_vs_ohtgot Then
                        vsr(ns) = gs_risspt_vs_ohtgot(ns)
                        g.DrawString(String.Format("{0:N2}", vsr(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case VsCorrelSPT.yosmot
                    If gs_spt_vs_yosmot Then
                        vsr(ns) = gs_risspt_vs_yosmot(ns)
                        g.DrawString(String.Format("{0:N2}", vsr(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case VsCorrelSPT.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
            End Select
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns

        ' End of the normal path: every object still held in a local is released. The shared
        ' Brushes.Red used by the notices is a system brush and is left alone.
        Call br.Dispose()
        Call crb.Dispose()
        Call pen1.Dispose()
        Call penna.Dispose()
        Call font.Dispose()

    End Sub
    ''' <summary>
    ''' Draws the CPT results table with the same layout rules, drawing order and shading as the SPT
    ''' routine, into whatever rectangle it is given. The differences are the measured column, which
    ''' is qc from CalcQcQuota scaled by umis_tens_moltMPa, and eight value columns (Dr, friction
    ''' angle, E, G, Su, M, OCR and k0) chosen through the gs_cpt_* arrays and read from the
    ''' gs_riscpt_* results. The three narrow header cells are a fourteenth of the title width
    ''' instead of a sixteenth.
    ''' </summary>
    Private Sub DisegnaCptUtente(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim bgr As Rectangle    'Rettangolo area intestazione generale
        Dim brs As Rectangle    'Rettangolo intestazione quote
        Dim brci As Rectangle   'Rettangolo intestazione numero strato
        Dim brcc As Rectangle   'Rettangolo intestazione qc
        Dim ri As Integer       'Altezza riga stratigrafica
        Dim rq As Rectangle     'Rettangolo densità relativa
        Dim rh As Rectangle     'Rettangolo angolo di attrito
        Dim [me] As Rectangle   'Rettangolo modulo elastico
        Dim mos As Rectangle    'Rettangolo modulo di taglio iniziale
        Dim ru As Rectangle     'Rettangolo resistenza non drenata
        Dim mel As Rectangle    'Rettangolo modulo confinato
        Dim ocr As Rectangle    'Rettangolo grado di sovraconsolidazione
        Dim k0 As Rectangle     'Rettangolo coefficiente di spinta a riposo
        Dim col_quote As Rectangle      'Colonna quote
        Dim col_strato As Rectangle     'Colonna numero strato
        Dim col_qc As Rectangle         'Colonna qc
        Dim col_dr As Rectangle         'Colonna densità relativa
        Dim col_fi As Rectangle         'Colonna angolo di attrito
        Dim col_e As Rectangle          'Colonna modulo elastico
        Dim col_g As Rectangle          'Colonna modulo di taglio
        Dim col_su As Rectangle         'Colonna resistenza non drenata
        Dim col_m As Rectangle          'Colonna modulo confinato
        Dim col_ocr As Rectangle        'Colonna grado di sovraconsolidazione
        Dim col_k0 As Rectangle         'Colonna coefficiente di spinta a riposo
        Dim [dim] As Integer    'Dimensione in pixel
        Dim spazio As Integer   'Spazio tra le aree
        Dim font As Font        'Font del testo
        Dim br As Brush         'Riempimento rettangoli
        Dim crb As Brush        'Riempimento testo intestazione
        Dim penna As Pen        'Penna del testo
        Dim pen1 As Pen         'Penna cornice intestazione
        Dim ns As Integer       'Contatore degli strati
        Dim nstr_old As Integer       'Memorizza lo stato precedente
        ' Second output of CalcQcQuota, overwritten for every point.
        Dim drut As Double
        ' Both arrays have upper bound gs_numris. qstr is a Double here too, so Mod and the array
        ' lookups work on whole-number Doubles.
        Dim qsc(gs_numris), qstr(gs_numris) As Double 'Valore di qc e numero strato
        Dim rdr(gs_numris) As String               'Risultati da scrivere
        Dim risocr() As Double                     'Risultati grado di sovraconsolidazione
        Dim risk0() As Double                      'Risultati coefficiente di spinta a riposo
        Dim rfs As RectangleF  'Rettangolo dove scrivere testo


        'CALCOLO DELLE GRANDEZZE PER IL DISEGNO
        If gs_numris <= 0 Then
            ' Without results, the bands are a third of rf's height each with no gaps, as in the
            ' SPT routine.
            [dim] = rf.Height / 3
            spazio = 0
            ri = 0
        Else
            [dim] = 100
            spazio = [dim] / 10
            ' Rows share the height left after two 100 pixel bands and three 10 pixel gaps. A 600
            ' pixel panel with 10 points gives Int(370 / 10) = 37.
            ri = Int((rf.Height - 2 * [dim] - 3 * spazio) / gs_numris)
        End If
        ' Layout widths for this table: the three narrow cells are a fourteenth of bgr each, and
        ' the eight value cells split the rest, with k0 taking the remainder. On the 950 pixel
        ' panel, 930 / 14 = 66.43 rounds to 66, so the narrow cells end at 208. The remaining 732
        ' / 8 = 91.5 rounds to 92 under VB's half-to-even rule, so ocr ends at 852 and k0 gets the
        ' last 88 pixels.
        crb = New SolidBrush(Color.DarkBlue)
        pen1 = New Pen(Color.DarkBlue)


        'Intestazione generale
        bgr = New Rectangle(rf.X + spazio, rf.Y + spazio, rf.Width - 2 * spazio, [dim])
        'Intestazione strati in colonna 1
        brs = New Rectangle(bgr.X, bgr.Bottom + spazio, bgr.Width / 14, [dim])
        'intestazione colonna 2 e 3
        brci = New Rectangle(brs.Right, brs.Top, bgr.Width / 14, brs.Height)
        ' brcc is the third narrow cell and holds the qc header, labelled with the stress unit.
        brcc = New Rectangle(brci.Right, brs.Top, bgr.Width / 14, brs.Height)
        'intestazione 1
        rq = New Rectangle(brcc.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 2
        rh = New Rectangle(rq.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 3
        [me] = New Rectangle(rh.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 4
        mos = New Rectangle([me].Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 5
        ru = New Rectangle(mos.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 6
        mel = New Rectangle(ru.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 7
        ' intestazione grado di sovraconsolidazione
        ocr = New Rectangle(mel.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 8
        k0 = New Rectangle(ocr.Right, brs.Top, bgr.Right - ocr.Right, brs.Height)

        'colonna delle quote
        col_quote = New Rectangle(brs.X, brs.Bottom, brs.Width, rf.Bottom - spazio - brs.Bottom)
        'colonna numero strato
        col_strato = New Rectangle(brci.X, brci.Bottom, brci.Width, rf.Bottom - spazio - brci.Bottom)
        'colonna qc
        col_qc = New Rectangle(brcc.X, brcc.Bottom, brcc.Width, rf.Bottom - spazio - brcc.Bottom)
        'colonna intestazione 1
        col_dr = New Rectangle(rq.X, rq.Bottom, rq.Width, rf.Bottom - spazio - rq.Bottom)
        'colonna intestazione 2
        col_fi = New Rectangle(rh.X, rh.Bottom, rh.Width, rf.Bottom - spazio - rh.Bottom)
        'colonna intestazione 3
        col_e = New Rectangle([me].X, [me].Bottom, [me].Width, rf.Bottom - spazio - [me].Bottom)
        'colonna intestazione 4
        col_g = New Rectangle(mos.X, mos.Bottom, mos.Width, rf.Bottom - spazio - mos.Bottom)
        'colonna intestazione 5
        col_su = New Rectangle(ru.X, ru.Bottom, ru.Width, rf.Bottom - spazio - ru.Bottom)
        'colonna intestazione 6
        col_m = New Rectangle(mel.X, mel.Bottom, mel.Width, rf.Bottom - spazio - mel.Bottom)
        'colonna intestazione 7
        col_ocr = New Rectangle(ocr.X, ocr.Bottom, ocr.Width, rf.Bottom - spazio - ocr.Bottom)
        'colonna intestazione 8
        col_k0 = New Rectangle(k0.X, k0.Bottom, k0.Width, rf.Bottom - spazio - k0.Bottom)

        'Creazione dello stringFormat per l'avvolgimento del testo
        Dim formatoTestoCentrato As New StringFormat(StringFormatFlags.LineLimit)


        'DISEGNO DELLO SFONDO E DELLE CORNICI
        penna = New Pen(Color.Black, 1)
        ' Same diagonal gradient title band as the SPT table; the brush is freed right after the
        ' fill.
        br = New Drawing2D.LinearGradientBrush(bgr, Color.FromArgb(255, 137, 172, 228), _
                                               Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, bgr)
        br.Dispose()
        ' Title font is a third of the band height, about 33 pixels.
        font = New Font("Times new roman", bgr.Height / 3, FontStyle.Regular, GraphicsUnit.Pixel)
        formatoTestoCentrato.Alignment = StringAlignment.Center
        formatoTestoCentrato.LineAlignment = StringAlignment.Center
        rfs = New RectangleF(bgr.X, bgr.Y, bgr.Width, bgr.Height)
        g.DrawString("Risultati per la prova C.P.T.", font, crb, rfs, formatoTestoCentrato)
        font.Dispose()

        g.DrawRectangle(penna, bgr)

        'Se la versione demo è attiva disegno la scritta che lo segnala e continuo
        font = New Font("Times new roman", bgr.Height / 7, FontStyle.Regular, GraphicsUnit.Pixel)
        penna.Dispose()
        penna = New Pen(Color.Black, 1)
        ' The demo notice reuses the title rectangle still held in rfs and is bottom-aligned
        ' inside it.
        If g_dp.DemoAttiva Then
            formatoTestoCentrato.Alignment = StringAlignment.Center
            formatoTestoCentrato.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rfs, formatoTestoCentrato)
        End If

        ' Back to centred alignment for every header and value cell that follows.
        formatoTestoCentrato.Alignment = StringAlignment.Center
        formatoTestoCentrato.LineAlignment = StringAlignment.Center

        'Intestazione strati
        br = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        ' Header text from here on uses the font of about 14 pixels created above.
        rfs = New RectangleF(brs.X, brs.Y, brs.Width, brs.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Quote", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, brs)
        'Intestazione numero strato
        rfs = New RectangleF(brci.X, brci.Y, brci.Width, brci.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Numero strato", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, brci)
        'Intestazione qc
        rfs = New RectangleF(brcc.X, brcc.Y, brcc.Width, brcc.Height)
        g.FillRectangle(br, rfs)
        ' qc is labelled with the stress unit because its values are scaled by umis_tens_moltMPa
        ' in the value loop.
        g.DrawString("qc " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, brcc)
        'Intestazione densità relativa
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 133, 213, 170))
        rfs = New RectangleF(rq.X, rq.Y, rq.Width, rq.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Densità relativa [%]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, rq)
        'Intestazione angolo di attrito
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 187, 232, 140))
        rfs = New RectangleF(rh.X, rh.Y, rh.Width, rh.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Angolo d'attrito [gradi]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, rh)
        'Intestazione modulo elastico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 220, 243, 122))
        rfs = New RectangleF([me].X, [me].Y, [me].Width, [me].Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Modulo elastico " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, [me])
        'Intestazione modulo di taglio
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 255, 102))
        rfs = New RectangleF(mos.X, mos.Y, mos.Width, mos.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Modulo di taglio " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, mos)

        'intestazione resistenza non drenata
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 231, 110))
        rfs = New RectangleF(ru.X, ru.Y, ru.Width, ru.Height)
        g.FillRectangle(br, rfs)
        ' The undrained strength header here reads "Resistenza non drenata", and its values come
        ' from the Su correlations.
        g.DrawString("Resistenza non drenata " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, ru)

        'Intestazione modulo edometrico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 200, 120))
        rfs = New RectangleF(mel.X, mel.Y, mel.Width, mel.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Modulo confinato " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, mel)
        'Intestazione grado di sovraconsolidazione
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 162, 135))
        rfs = New RectangleF(ocr.X, ocr.Y, ocr.Width, ocr.Height)
        g.FillRectangle(br, rfs)
        ' OCR and k0 are dimensionless, so their headings carry "[-]" instead of the stress unit.
        g.DrawString("Grado di sovraconsolidazione [-]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, ocr)
        'Intestazione coefficiente di spinta a riposo
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 145, 169))
        rfs = New RectangleF(k0.X, k0.Y, k0.Width, k0.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Coefficiente di spinta a riposo [-]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, k0)

        'Se non sono stati eseguiti calcoli scrivi questo e basta
        If gs_numris <= 0 Then
            ' The notice box starts right under the header and is 200 pixels high, as in the SPT
            ' table.
            rfs = New RectangleF(brs.X, brs.Bottom, bgr.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
            ' Same clean-up as the normal end of the method; both paths must release the same
            ' objects.
            br.Dispose()
            crb.Dispose()
            pen1.Dispose()
            penna.Dispose()
            font.Dispose()
            Exit Sub
        End If

        'ESEGUE I VALORI
        font.Dispose()
        ' Fixed 15 pixel font for all values, independent of the row height.
        font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        formatoTestoCentrato.Alignment = StringAlignment.Center
        formatoTestoCentrato.LineAlignment = StringAlignment.Center

        'Colonna quote e strati
        For ns = 0 To gs_numris - 1
            ' Layer indexes are stored first because every later loop reads them for shading and
            ' for picking correlations.
            qstr(ns) = StratoQuota(gs_risz(ns))
            ' Called once per point in this first loop. The qc loop below reads qsc(ns), so the
            ' value has to be in place before that loop runs.
            Call CalcQcQuota(gs_risz(ns), qsc(ns), drut)
            ' Row ns starts ns * ri below the column top, the same arithmetic used in every
            ' column.
            rfs = New RectangleF(col_quote.Left, col_quote.Top + (ns * ri), col_quote.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna numero strato
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_strato.Left, col_strato.Top + (ns * ri), col_strato.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The labelling rule matches the SPT table: "Strato 1" on the first row, then a label
            ' only where the layer index changes.
            If ns = 0 Then
                g.DrawString("Strato 1", font, crb, rfs, formatoTestoCentrato)
                nstr_old = 0
            Else
                If qstr(ns) <> nstr_old Then
                    ' The index is incremented before concatenation, so index 1 reads "Strato 2".
                    g.DrawString("Strato " & qstr(ns) + 1, font, crb, rfs, formatoTestoCentrato)
                End If
                nstr_old = qstr(ns)
            End If
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'colonna qc
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_qc.Left, col_qc.Top + (ns * ri), col_qc.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The qc cell rounds before scaling: N2 formatting followed by CDbl gives the value to
            ' two decimals, and only then does umis_tens_moltMPa scale it. The resulting Double is
            ' drawn through its default conversion. With 3.456 and a factor of 1000 the cell shows
            ' 3460, while the clipboard copy scales first and gives 3,456.00.
            g.DrawString(CDbl(String.Format("{0:N2}", qsc(ns))) * umis_tens_moltMPa, font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna Dr
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 133, 213, 170))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_dr.Left, col_dr.Top + (ns * ri), col_dr.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' Dr for CPT is chosen per layer from gs_cpt_dr. Its flags and results are the
            ' gs_cpt_dr_* and gs_riscpt_dr_* ones, indexed by point.
            Select Case gs_cpt_dr(qstr(ns))
                Case DrCorrelCPT.baldi
                    If gs_cpt_dr_baldi Then
                        rdr(ns) = gs_riscpt_dr_baldi(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case DrCorrelCPT.harman
                    If gs_cpt_dr_harman Then
                        rdr(ns) = gs_riscpt_dr_harman(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case DrCorrelCPT.jamiol
                    If gs_cpt_dr_jamiol Then
                        rdr(ns) = gs_riscpt_dr_jamiol(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case DrCorrelCPT.lancellotta
                    If gs_cpt_dr_lancel Then
                        rdr(ns) = gs_riscpt_dr_lancel(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case DrCorrelCPT.nessun
                    rdr(ns) = "Non calcolato"
                Case DrCorrelCPT.schmertmann
                    If gs_cpt_dr_schmer Then
                        rdr(ns) = gs_riscpt_dr_schmer(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
            End Select
            ' The Dr text is drawn as stored, because the N0 pattern does not reformat a String.
            g.DrawString(String.Format("{0:N0}", rdr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna FI
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 187, 232, 140))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_fi.Left, col_fi.Top + (ns * ri), col_fi.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The friction angle follows the same pattern with eight choices, nessun included.
            Select Case gs_cpt_fi(qstr(ns))
                Case FiCorrelCPT.caquot
                    If gs_cpt_fi_caquot Then
                        rdr(ns) = gs_riscpt_fi_caquot(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelCPT.debeer
                    If gs_cpt_fi_debeer Then
                        rdr(ns) = gs_riscpt_fi_debeer(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelCPT.durmitc
                    If gs_cpt_fi_durmit Then
                        rdr(ns) = gs_riscpt_fi_durmit(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelCPT.kleven
                    If gs_cpt_fi_kleven Then
                        rdr(ns) = gs_riscpt_fi_kleven(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelCPT.koppeyan
                    If gs_cpt_fi_koppej Then
                        rdr(ns) = gs_riscpt_fi_koppej(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelCPT.nessun
                    rdr(ns) = "Non calcolato"
                Case FiCorrelCPT.robcam
                    If gs_cpt_fi_robcam Then
                        rdr(ns) = gs_riscpt_fi_robcam(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case FiCorrelCPT.schmer
                    If gs_cpt_fi_schmert Then
                        rdr(ns) = gs_riscpt_fi_schmert(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna modulo elastico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 220, 243, 122))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_e.Left, col_e.Top + (ns * ri), col_e.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' jamiol and bowles are always drawn as a range with two decimals on each end, even
            ' when the ends match. schmer and debeer draw one value with two decimals.
            Select Case gs_cpt_e(qstr(ns))
                Case ECorrelCPT.jamiol
                    If gs_cpt_E_jamiol Then
                        g.DrawString(String.Format("{0:N2} - {1:N2}", gs_riscpt_Emin_jamiol(ns), gs_riscpt_Emax_jamiol(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelCPT.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                Case ECorrelCPT.schmer
                    If gs_cpt_E_schmert Then
                        g.DrawString(String.Format("{0:N2}", gs_riscpt_E_schmert(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelCPT.debeer
                    If gs_cpt_E_debeer Then
                        g.DrawString(String.Format("{0:N2}", gs_riscpt_E_debeer(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelCPT.bowles
                    If gs_cpt_E_bowles Then
                        g.DrawString(String.Format("{0:N2} - {1:N2}", gs_riscpt_Emin_bowles(ns), gs_riscpt_Emax_bowles(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
            End Select
            ' A choice outside the listed cases leaves the cell empty but bordered.
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna modulo di taglio
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 255, 102))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_g.Left, col_g.Top + (ns * ri), col_g.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The shear modulus offers imatom, mayrix or nessun, and the text is drawn as stored
            ' in rdr.
            Select Case gs_cpt_g(qstr(ns))
                Case GCorrelCPT.imatom
                    If gs_cpt_G_imatom Then
                        rdr(ns) = gs_riscpt_G_imatom(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case GCorrelCPT.nessun
                    rdr(ns) = "Non calcolato"
                Case GCorrelCPT.mayrix
                    If gs_cpt_G_mayrix Then
                        rdr(ns) = gs_riscpt_G_mayrix(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna resistenza non drenata Su
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 231, 110))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_su.Left, col_su.Top + (ns * ri), col_su.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' levbal and racagi give a range and collapse to one value when both ends are equal,
            ' with three decimals each. For example, 0.05 and 0.08 show as "0.050 - 0.080".
            Select Case gs_cpt_su(qstr(ns))
                Case SuCorrelCPT.levbal
                    If gs_cpt_Su_levbal Then
                        If gs_riscpt_Sumin_levbal(ns) <> gs_riscpt_Sumax_levbal(ns) Then
                            g.DrawString(String.Format("{0:N3} - {1:N3}", gs_riscpt_Sumin_levbal(ns), gs_riscpt_Sumax_levbal(ns)), font, crb, rfs, formatoTestoCentrato)
                        Else
                            g.DrawString(String.Format("{0:N3}", gs_riscpt_Sumin_levbal(ns)), font, crb, rfs, formatoTestoCentrato)
                        End If
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case SuCorrelCPT.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                Case SuCorrelCPT.racagi
                    If gs_cpt_su_agi77 Then
                        If gs_riscpt_Sumin_agi77(ns) <> gs_riscpt_Sumax_agi77(ns) Then
                            g.DrawString(String.Format("{0:N3} - {1:N3}", gs_riscpt_Sumin_agi77(ns), gs_riscpt_Sumax_agi77(ns)), font, crb, rfs, formatoTestoCentrato)
                        Else
                            g.DrawString(String.Format("{0:N3}", gs_riscpt_Sumin_agi77(ns)), font, crb, rfs, formatoTestoCentrato)
                        End If
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                ' lumeid gives a single value, also with three decimals.
                Case SuCorrelCPT.lumeid
                    If gs_cpt_su_lumeid Then
                        g.DrawString(String.Format("{0:N3}", gs_riscpt_Su_lumeid(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
            End Select
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna modulo confinato
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 200, 120))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_m.Left, col_m.Top + (ns * ri), col_m.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The confined modulus is chosen from lumchr, mitgar or nessun, and is drawn through
            ' the rdr buffer.
            Select Case gs_cpt_m(qstr(ns))
                Case MCorrelCPT.lumchr
                    If gs_cpt_M_lumnchri Then
                        rdr(ns) = gs_riscpt_M_lumnchri(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case MCorrelCPT.mitgar
                    If gs_cpt_M_mitgard Then
                        rdr(ns) = gs_riscpt_M_mitgard(ns)
                    Else
                        rdr(ns) = "Non calcolato"
                    End If
                Case MCorrelCPT.nessun
                    rdr(ns) = "Non calcolato"
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(ns)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna grado di sovraconsolidazione
        ReDim risocr(gs_numris)
        ' risocr is allocated just before this loop with upper bound gs_numris, and keeps a
        ' numeric copy of each OCR value that is drawn.
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 162, 135))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_ocr.Left, col_ocr.Top + (ns * ri), col_ocr.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' OCR values are drawn with two decimals; a cleared flag or nessun gives "Non
            ' calcolato".
            Select Case gs_cpt_ocr(qstr(ns))
                Case OCRCorrelCPT.mayhol
                    If gs_cpt_ocr_mayhol Then
                        risocr(ns) = gs_riscpt_ocr_mayhol(ns)
                        g.DrawString(String.Format("{0:N2}", risocr(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case OCRCorrelCPT.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                Case OCRCorrelCPT.sully
                    If gs_cpt_ocr_sully Then
                        risocr(ns) = gs_riscpt_ocr_sully(ns)
                        g.DrawString(String.Format("{0:N2}", risocr(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
            End Select
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns
        'Colonna coefficiente di spinta a riposo
        ReDim risk0(gs_numris)
        ' risk0 is allocated like risocr, just before its loop.
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 145, 169))
        For ns = 0 To gs_numris - 1
            rfs = New RectangleF(col_k0.Left, col_k0.Top + (ns * ri), col_k0.Width, ri)
            If qstr(ns) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If

            ' Only kulmay and nessun are handled; any other choice leaves the cell empty but
            ' bordered.
            Select Case gs_cpt_k0(qstr(ns))
                Case KoCorrelCPT.kulmay
                    If gs_cpt_k0_kulmay Then
                        risk0(ns) = gs_riscpt_k0_kulmay(ns)
                        g.DrawString(String.Format("{0:N2}", risk0(ns)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case KoCorrelCPT.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
            End Select
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next ns


        ' Normal end of the method: releases the same objects as the early exit.
        Call br.Dispose()
        Call crb.Dispose()
        Call pen1.Dispose()
        Call penna.Dispose()
        Call font.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the DP results table with the SPT layout, replacing the Nspt column with Ndp from
    ''' CalcNdpQuota and leaving out the liquefaction column. For every quantity except Cu, the
    ''' correlation is chosen per layer from a gs_dp_* array. Cu reads gs_spt_cu. The flags and
    ''' result arrays are the gs_spt_* and gs_risspt_* ones that the SPT table also shows, so the DP
    ''' values depend on results stored under those names.
    ''' </summary>
    Private Sub DisegnaDpUtente(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim bgr As Rectangle    'Rettangolo area intestazione generale
        Dim brs As Rectangle    'Rettangolo intestazione quote
        Dim brci As Rectangle   'Rettangolo intestazione numero strato
        Dim brcc As Rectangle   'Rettangolo intestazione Ndp
        Dim ri As Integer       'Altezza riga stratigrafica
        Dim rq As Rectangle     'Rettangolo densità relativa
        Dim rh As Rectangle     'Rettangolo angolo di attrito
        Dim [me] As Rectangle   'Rettangolo modulo elastico
        Dim mos As Rectangle    'Rettangolo modulo di taglio iniziale
        Dim ru As Rectangle     'Rettangolo resistenza non drenata Cu
        Dim mel As Rectangle    'Rettangolo modulo edometrico
        Dim ssk As Rectangle    'Rettangolo young non drenato
        Dim vs As Rectangle     'Rettangolo velocità onde di taglio
        Dim col_quote As Rectangle      'Colonna quote
        Dim col_strato As Rectangle     'Colonna numero strato
        Dim col_ndp As Rectangle        'Colonna Ndp
        Dim col_dr As Rectangle         'Colonna densità relativa
        Dim col_fi As Rectangle         'Colonna angolo di attrito
        Dim col_e As Rectangle          'Colonna modulo elastico
        Dim col_g As Rectangle          'Colonna modulo di taglio
        Dim col_cu As Rectangle         'Colonna resistenza non drenata
        Dim col_m As Rectangle          'Colonna modulo edometrico
        Dim col_eu As Rectangle         'Colonna young non drenato
        Dim col_vs As Rectangle         'Colonna velocità onde di taglio
        Dim [dim] As Integer    'Dimensione in pixel
        Dim spazio As Integer   'Spazio tra le aree
        Dim font As Font        'Font del testo
        Dim br As Brush         'Riempimento rettangoli
        Dim crb As Brush        'Riempimento testo intestazione
        Dim penna As Pen        'Penna del testo
        Dim pen1 As Pen         'Penna cornice intestazione
        ' Loop index over the result points; this routine names it i where the other two use ns.
        Dim i As Integer                       'Contatore degli strati
        Dim nstr_old As Integer                    'Memorizza lo stato precedente
        Dim qstr(gs_numris) As Double              'Quote degli strati
        ' Ndp per point, as written by CalcNdpQuota and shown with one decimal.
        Dim ndpstr(gs_numris) As Double            'Numeri di colpi per passo 30 cm
        Dim rdr(gs_numris) As String               'Risultati da scrivere
        ' Second output array of CalcNdpQuota, filled next to ndpstr. Only ndpstr is drawn.
        Dim ndp(gs_numris) As Double
        Dim vsr() As Double                        'Risultati velocità onde taglio
        Dim rfs As RectangleF  'Rettangolo dove scrivere testo


        'CALCOLO DELLE GRANDEZZE PER IL DISEGNO
        If gs_numris <= 0 Then
            ' Without results, the bands are a third of rf's height each with no gaps, and the
            ' notice path is taken below.
            [dim] = rf.Height / 3
            spazio = 0
            ri = 0
        Else
            [dim] = 100
            spazio = [dim] / 10
            ' The rows share the height left after 230 pixels of bands and gaps. On the 600 pixel
            ' panel for 10 points each row is 37 pixels.
            ri = Int((rf.Height - 2 * [dim] - 3 * spazio) / gs_numris)
        End If
        ' The layout below gives the three narrow cells a twelfth of bgr each and splits the rest
        ' among eight value cells, with vs taking the remainder. On the 850 pixel panel bgr is 830
        ' wide, so 830 / 12 = 69.17 rounds to 69 and the narrow cells end at 217. The remaining
        ' 623 / 8 = 77.875 rounds to 78, so ssk ends at 763 and vs gets the final 77 pixels.
        crb = New SolidBrush(Color.DarkBlue)
        pen1 = New Pen(Color.DarkBlue)


        'Intestazione generale
        bgr = New Rectangle(rf.X + spazio, rf.Y + spazio, rf.Width - 2 * spazio, [dim])
        'Tabella intestazione
        brs = New Rectangle(bgr.X, bgr.Bottom + spazio, bgr.Width / 12, [dim])
        ' The second narrow cell, for the layer number, starts where the depth cell ends.
        brci = New Rectangle(brs.Right, brs.Top, bgr.Width / 12, brs.Height)
        ' The third narrow cell holds the Ndp header.
        brcc = New Rectangle(brci.Right, brs.Top, bgr.Width / 12, brs.Height)
        'intestazione 1
        rq = New Rectangle(brcc.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 2
        rh = New Rectangle(rq.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 3
        [me] = New Rectangle(rh.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 4
        mos = New Rectangle([me].Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 5
        ru = New Rectangle(mos.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 6
        mel = New Rectangle(ru.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 7
        ssk = New Rectangle(mel.Right, brs.Top, (bgr.Right - brcc.Right) / 8, brs.Height)
        'intestazione 8
        vs = New Rectangle(ssk.Right, brs.Top, bgr.Right - ssk.Right, brs.Height)

        'colonna delle quote
        col_quote = New Rectangle(brs.X, brs.Bottom, brs.Width, rf.Bottom - spazio - brs.Bottom)
        'colonna numero strato
        col_strato = New Rectangle(brci.X, brci.Bottom, brci.Width, rf.Bottom - spazio - brci.Bottom)
        'colonna numero colpi
        col_ndp = New Rectangle(brcc.X, brcc.Bottom, brcc.Width, rf.Bottom - spazio - brcc.Bottom)
        'colonna intestazione 1
        col_dr = New Rectangle(rq.X, rq.Bottom, rq.Width, rf.Bottom - spazio - rq.Bottom)
        'colonna intestazione 2
        col_fi = New Rectangle(rh.X, rh.Bottom, rh.Width, rf.Bottom - spazio - rh.Bottom)
        'colonna intestazione 3
        col_e = New Rectangle([me].X, [me].Bottom, [me].Width, rf.Bottom - spazio - [me].Bottom)
        'colonna intestazione 4
        col_g = New Rectangle(mos.X, mos.Bottom, mos.Width, rf.Bottom - spazio - mos.Bottom)
        'colonna intestazione 5
        col_cu = New Rectangle(ru.X, ru.Bottom, ru.Width, rf.Bottom - spazio - ru.Bottom)
        'colonna intestazione 6
        col_m = New Rectangle(mel.X, mel.Bottom, mel.Width, rf.Bottom - spazio - mel.Bottom)
        'colonna intestazione 7
        col_eu = New Rectangle(ssk.X, ssk.Bottom, ssk.Width, rf.Bottom - spazio - ssk.Bottom)
        'colonna intestazione 8
        col_vs = New Rectangle(vs.X, vs.Bottom, vs.Width, rf.Bottom - spazio - vs.Bottom)

        'Creazione dello stringFormat per l'avvolgimento del testo
        Dim formatoTestoCentrato As New StringFormat(StringFormatFlags.LineLimit)


        'DISEGNO DELLO SFONDO E DELLE CORNICI
        penna = New Pen(Color.Black, 1)
        ' Title band background, a diagonal gradient that is freed right after its one fill.
        br = New Drawing2D.LinearGradientBrush(bgr, Color.FromArgb(255, 137, 172, 228), _
                                               Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, bgr)
        br.Dispose()
        ' Title font is a third of the band height, about 33 pixels.
        font = New Font("Times new roman", bgr.Height / 3, FontStyle.Regular, GraphicsUnit.Pixel)
        formatoTestoCentrato.Alignment = StringAlignment.Center
        formatoTestoCentrato.LineAlignment = StringAlignment.Center
        rfs = New RectangleF(bgr.X, bgr.Y, bgr.Width, bgr.Height)
        g.DrawString("Risultati per la prova D.P.", font, crb, rfs, formatoTestoCentrato)
        font.Dispose()

        g.DrawRectangle(penna, bgr)

        'Se la versione demo è attiva disegno la scritta che lo segnala e continuo
        font = New Font("Times new roman", bgr.Height / 7, FontStyle.Regular, GraphicsUnit.Pixel)
        penna.Dispose()
        penna = New Pen(Color.Black, 1)
        ' Demo notice at the bottom of the title band, in the smaller font.
        If g_dp.DemoAttiva Then
            formatoTestoCentrato.Alignment = StringAlignment.Center
            formatoTestoCentrato.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rfs, formatoTestoCentrato)
        End If

        ' Centred alignment is restored for the rest of the drawing.
        formatoTestoCentrato.Alignment = StringAlignment.Center
        formatoTestoCentrato.LineAlignment = StringAlignment.Center

        'Intestazione strati
        br = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        ' The three narrow header cells share the blue fill created just above.
        rfs = New RectangleF(brs.X, brs.Y, brs.Width, brs.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Quote", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, brs)
        'Intestazione numero strato
        rfs = New RectangleF(brci.X, brci.Y, brci.Width, brci.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Numero strato", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, brci)
        'Intestazione ndp
        rfs = New RectangleF(brcc.X, brcc.Y, brcc.Width, brcc.Height)
        g.FillRectangle(br, rfs)
        ' The Ndp heading has no unit.
        g.DrawString("Ndp", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, brcc)
        'Intestazione densità relativa
        br.Dispose()
        ' Each value column header gets its own fill, disposed before the next one is created.
        br = New SolidBrush(Color.FromArgb(255, 133, 213, 170))
        rfs = New RectangleF(rq.X, rq.Y, rq.Width, rq.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Densità relativa [%]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, rq)
        'Intestazione angolo di attrito
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 187, 232, 140))
        rfs = New RectangleF(rh.X, rh.Y, rh.Width, rh.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Angolo d'attrito [gradi]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, rh)
        'Intestazione modulo elastico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 220, 243, 122))
        rfs = New RectangleF([me].X, [me].Y, [me].Width, [me].Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Modulo elastico " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, [me])
        'Intestazione modulo di taglio
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 255, 102))
        rfs = New RectangleF(mos.X, mos.Y, mos.Width, mos.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Modulo di taglio " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, mos)

        'intestazione coesione non drenata
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 231, 110))
        rfs = New RectangleF(ru.X, ru.Y, ru.Width, ru.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Coesione non drenata " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, ru)

        'Intestazione modulo edometrico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 200, 120))
        rfs = New RectangleF(mel.X, mel.Y, mel.Width, mel.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Modulo edometrico " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, mel)
        'Intestazione modulo elastico non drenato
        br.Dispose()
        ' In this table the Eu column takes the coral that the liquefaction column uses in the SPT
        ' table, and Vs takes the pink that Eu uses there.
        br = New SolidBrush(Color.FromArgb(255, 255, 162, 135))
        rfs = New RectangleF(ssk.X, ssk.Y, ssk.Width, ssk.Height)
        g.FillRectangle(br, rfs)
        g.DrawString("Mod. elas non dren. " & umis_tens_scritta, font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, ssk)
        'Intestazione velocità onde di taglio
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 145, 169))
        rfs = New RectangleF(vs.X, vs.Y, vs.Width, vs.Height)
        g.FillRectangle(br, rfs)
        ' vs takes the remaining width, so its heading wraps in a cell that can differ slightly in
        ' width from the others.
        g.DrawString("Veloc. onde di taglio [m/s]", font, crb, rfs, formatoTestoCentrato)
        g.DrawRectangle(penna, vs)

        'Se non sono stati eseguiti calcoli scrivi questo e basta
        If gs_numris <= 0 Then
            ' The notice box spans the full title width directly under the header, 200 pixels
            ' high.
            rfs = New RectangleF(brs.X, brs.Bottom, bgr.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
            ' Early exit: releases the same objects as the normal end.
            br.Dispose()
            crb.Dispose()
            pen1.Dispose()
            penna.Dispose()
            font.Dispose()
            Exit Sub
        End If

        'ESEGUE I VALORI
        font.Dispose()
        ' Values use a fixed 15 pixel font.
        font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        br.Dispose()
        ' Rows of odd layers in the three leading columns are shaded with the header blue.
        br = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        formatoTestoCentrato.Alignment = StringAlignment.Center
        formatoTestoCentrato.LineAlignment = StringAlignment.Center

        'Colonna quote e strati
        For i = 0 To gs_numris - 1
            ' Layer indexes are filled first, because every later loop depends on qstr(i).
            qstr(i) = StratoQuota(gs_risz(i))
            ' Computes the Ndp value shown in the third column, together with ndp(i), for the same
            ' depth.
            Call CalcNdpQuota(gs_risz(i), ndpstr(i), ndp(i))
            ' Row i starts i * ri below the column top.
            rfs = New RectangleF(col_quote.Left, col_quote.Top + (i * ri), col_quote.Width, ri)
            ' Odd layer indexes are shaded, so neighbouring layers alternate between plain and
            ' filled bands.
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i
        'Colonna numero strato
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_strato.Left, col_strato.Top + (i * ri), col_strato.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The first row is always labelled "Strato 1"; later rows get a label only where the
            ' layer changes.
            If i = 0 Then
                g.DrawString("Strato 1", font, crb, rfs, formatoTestoCentrato)
                nstr_old = 0
            Else
                If qstr(i) <> nstr_old Then
                    ' The index is incremented before concatenation, so index 3 reads "Strato 4".
                    g.DrawString("Strato " & qstr(i) + 1, font, crb, rfs, formatoTestoCentrato)
                End If
                nstr_old = qstr(i)
            End If
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i
        'colonna Ndp
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_ndp.Left, col_ndp.Top + (i * ri), col_ndp.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' Ndp is drawn with one decimal.
            g.DrawString(String.Format("{0:N1}", ndpstr(i)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i
        'Colonna Dr
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 133, 213, 170))
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_dr.Left, col_dr.Top + (i * ri), col_dr.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The Dr choice for DP comes from gs_dp_dr. The cases listed here are bazara, gibhol,
            ' meyerh, scmeze, skempt and nessun.
            Select Case gs_dp_dr(qstr(i))
                Case DrCorrelDP.bazara
                    ' The flag and value come from the SPT names, gs_spt_dr_bazara and
                    ' gs_risspt_dr_bazara, indexed by point, like every other DP column except
                    ' Ndp.
                    If gs_spt_dr_bazara Then
                        rdr(i) = gs_risspt_dr_bazara(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case DrCorrelDP.gibhol
                    If gs_spt_dr_gibhol Then
                        rdr(i) = gs_risspt_dr_gibhol(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case DrCorrelDP.meyerh
                    If gs_spt_dr_meyerh Then
                        rdr(i) = gs_risspt_dr_meyerh(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case DrCorrelDP.nessun
                    rdr(i) = "Non calcolato"
                Case DrCorrelDP.scmeze
                    If gs_spt_dr_scmeze Then
                        rdr(i) = gs_risspt_dr_scmeze(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case DrCorrelDP.skempt
                    If gs_spt_dr_skempt Then
                        rdr(i) = gs_risspt_dr_skempt(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(i)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i
        'Colonna FI
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 187, 232, 140))
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_fi.Left, col_fi.Top + (i * ri), col_fi.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The friction angle choice comes from gs_dp_fi, with the same thirteen cases as the
            ' SPT table, each reading the SPT flag and result array.
            Select Case gs_dp_fi(qstr(i))
                Case FiCorrelDP.demello
                    If gs_spt_fi_demello Then
                        rdr(i) = gs_risspt_fi_demello(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.hathuc
                    If gs_spt_fi_hatuch Then
                        rdr(i) = gs_risspt_fi_hatuch(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.malcev
                    If gs_spt_fi_malcev Then
                        rdr(i) = gs_risspt_fi_malcev(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.meyer1
                    If gs_spt_fi_meyer1 Then
                        rdr(i) = gs_risspt_fi_meyer1(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.meyer2
                    If gs_spt_fi_meyer2 Then
                        rdr(i) = gs_risspt_fi_meyer2(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.mitchell
                    If gs_spt_fi_mitchel Then
                        rdr(i) = gs_risspt_fi_mitchel(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.nessun
                    rdr(i) = "Non calcolato"
                Case FiCorrelDP.owasiwas
                    If gs_spt_fi_owaiwa Then
                        rdr(i) = gs_risspt_fi_owaiwa(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.pechans
                    If gs_spt_fi_peckhan Then
                        rdr(i) = gs_risspt_fi_peckhan(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.schm75
                    If gs_spt_fi_schmer75 Then
                        rdr(i) = gs_risspt_fi_schmer75(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.schm78
                    If gs_spt_fi_schmer78 Then
                        rdr(i) = gs_risspt_fi_schmer78(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.shifukJNR
                    If gs_spt_fi_shifukjnr Then
                        rdr(i) = gs_risspt_fi_shifukjnr(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.shifukRBS
                    If gs_spt_fi_shifukrbs Then
                        rdr(i) = gs_risspt_fi_shifukrbs(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case FiCorrelDP.sowers
                    If gs_spt_fi_sowers Then
                        rdr(i) = gs_risspt_fi_sowers(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(i)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i
        'Colonna modulo elastico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 220, 243, 122))
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_e.Left, col_e.Top + (i * ri), col_e.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The E choice comes from gs_dp_e. As in the SPT table, burbur and stroud draw a
            ' range, or one value when its ends are equal, rounded by N0.
            Select Case gs_dp_e(qstr(i))
                Case ECorrelDP.burbur
                    If gs_spt_e_burbur Then
                        If gs_risspt_emin_burbur(i) <> gs_risspt_emax_burbur(i) Then
                            g.DrawString(String.Format("{0:N0} - {1:N0}", gs_risspt_emin_burbur(i), gs_risspt_emax_burbur(i)),
                                         font, crb, rfs, formatoTestoCentrato)
                        Else
                            g.DrawString(String.Format("{0:N0}", gs_risspt_emin_burbur(i)), font, crb, rfs, formatoTestoCentrato)
                        End If
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelDP.dapoll
                    If gs_spt_e_dapoll Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_dapoll(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelDP.jamiol
                    If gs_spt_e_jamiol Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_jamiol(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If

                Case ECorrelDP.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                Case ECorrelDP.schmen
                    If gs_spt_e_scmenz Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_scmenz(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelDP.schmer
                    If gs_spt_e_schmer Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_schmer(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelDP.stroud
                    If gs_spt_e_stroud Then
                        If gs_risspt_emin_stroud(i) <> gs_risspt_emax_stroud(i) Then
                            g.DrawString(String.Format("{0:N0} - {1:N0}", gs_risspt_emin_stroud(i), gs_risspt_emax_stroud(i)), font, crb, rfs, formatoTestoCentrato)
                        Else
                            g.DrawString(String.Format("{0:N0}", gs_risspt_emin_stroud(i)), font, crb, rfs, formatoTestoCentrato)
                        End If
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If

                Case ECorrelDP.tornag
                    If gs_spt_e_tornag Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_tornag(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case ECorrelDP.webb
                    If gs_spt_e_webb Then
                        g.DrawString(String.Format("{0:N0}", gs_risspt_e_webb(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
            End Select
            ' A choice that matches no case leaves the cell empty but bordered.
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i
        'Colonna modulo di taglio
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 255, 102))
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_g.Left, col_g.Top + (i * ri), col_g.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The shear modulus choice comes from gs_dp_g and is drawn as stored text in rdr.
            Select Case gs_dp_g(qstr(i))
                Case GCorrelDP.crespvan
                    If gs_spt_g_crespvan Then
                        rdr(i) = gs_risspt_g_crespvan(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case GCorrelDP.nessun
                    rdr(i) = "Non calcolato"
                Case GCorrelDP.ohsaiwas
                    If gs_spt_g_ohsaiwas Then
                        rdr(i) = gs_risspt_g_ohsaiwas(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case GCorrelDP.ohtagoto
                    If gs_spt_g_othagoto Then
                        rdr(i) = gs_risspt_g_othagoto(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(i)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i
        'Colonna resistenza non drenata Cu
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 231, 110))
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_cu.Left, col_cu.Top + (i * ri), col_cu.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' Cu is picked through gs_spt_cu, not a gs_dp array, and is drawn with two decimals
            ' where the SPT table uses three.
            Select Case gs_spt_cu(qstr(i))
                Case CuCorrelSPT.dm7
                    If gs_spt_cu_dm7 Then
                        g.DrawString(String.Format("{0:N2}", gs_risspt_cu_dm7(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case CuCorrelSPT.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                Case CuCorrelSPT.sanglerat
                    If gs_spt_cu_sanglerat Then
                        g.DrawString(String.Format("{0:N2}", gs_risspt_cu_sanglerat(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case CuCorrelSPT.shiofuk
                    If gs_spt_cu_shioifu Then
                        g.DrawString(String.Format("{0:N2}", gs_risspt_cu_shioifu(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case CuCorrelSPT.terzpeck
                    If gs_spt_cu_terpeck Then
                        g.DrawString(String.Format("{0:N2}", gs_risspt_cu_terpeck(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
            End Select
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i
        'Colonna modulo edometrico
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 200, 120))
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_m.Left, col_m.Top + (i * ri), col_m.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The edometric modulus choice comes from gs_dp_m and reads the SPT flags and result
            ' arrays.
            Select Case gs_dp_m(qstr(i))
                Case MCorrelDP.farrent
                    If gs_spt_m_farrent Then
                        rdr(i) = gs_risspt_m_farrent(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case MCorrelDP.menzmal
                    If gs_spt_m_menzmal Then
                        rdr(i) = gs_risspt_m_menzmal(i)
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case MCorrelDP.nessun
                    rdr(i) = "Non calcolato"
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(i)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i
        'Colonna modulo elastico non drenato
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 162, 135))
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_eu.Left, col_eu.Top + (i * ri), col_eu.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' Eu shows one value when the stroud range has equal ends, otherwise "min-max" without
            ' spaces, in VB's default number text.
            Select Case gs_dp_eu(qstr(i))
                Case EuCorrelDP.stroud
                    If gs_spt_eu_stroud Then
                        If gs_risspt_eumin_stroud(i) = gs_risspt_eumax_stroud(i) Then
                            rdr(i) = gs_risspt_eumin_stroud(i)
                        Else
                            rdr(i) = gs_risspt_eumin_stroud(i) & "-" & gs_risspt_eumax_stroud(i)
                        End If
                    Else
                        rdr(i) = "Non calcolato"
                    End If
                Case EuCorrelDP.nessun
                    rdr(i) = "Non calcolato"
            End Select
            g.DrawString(String.Format("{0:N0}", rdr(i)), font, crb, rfs, formatoTestoCentrato)
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i

        'Colonna vs
        ReDim vsr(gs_numris)
        ' vsr is allocated just before the loop with upper bound gs_numris.
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 145, 169))
        For i = 0 To gs_numris - 1
            rfs = New RectangleF(col_vs.Left, col_vs.Top + (i * ri), col_vs.Width, ri)
            If qstr(i) Mod 2 <> 0 Then
                g.FillRectangle(br, rfs)
            End If
            ' The Vs choice comes from gs_dp_vs, and values are drawn with two decimals.
            Select Case gs_dp_vs(qstr(i))
                Case VsCorrelDP.ohtgot
                    If gs_spt_vs_ohtgot Then
                        vsr(i) = gs_risspt_vs_ohtgot(i)
                        g.DrawString(String.Format("{0:N2}", vsr(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case VsCorrelDP.yosmot
                    If gs_spt_vs_yosmot Then
                        vsr(i) = gs_risspt_vs_yosmot(i)
                        g.DrawString(String.Format("{0:N2}", vsr(i)), font, crb, rfs, formatoTestoCentrato)
                    Else
                        g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
                    End If
                Case VsCorrelDP.nessun
                    g.DrawString("Non calcolato", font, crb, rfs, formatoTestoCentrato)
            End Select
            g.DrawRectangle(penna, Rectangle.Round(rfs))
        Next i

        ' Releases every object still held in a local before returning.
        Call br.Dispose()
        Call crb.Dispose()
        Call pen1.Dispose()
        Call penna.Dispose()
        Call font.Dispose()

    End Sub

    ''' <summary>
    ''' Routes the toolbar copy button to the clipboard routine for the current test. A gs_punpro
    ''' value other than the three tested leaves the clipboard untouched.
    ''' </summary>
    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click

        If gs_punpro = TipoProva.spt Then
            Call CopiaInAppuntiSPT()
        ElseIf gs_punpro = TipoProva.cpt Then
            Call CopiaInAppuntiCPT()
        ElseIf gs_punpro = TipoProva.dp Then
            Call CopiaInAppuntiDP()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a target file and writes the current table to it as a JPEG. Cancelling the dialog
    ''' writes nothing.
    ''' </summary>
    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click

        Dim nf As String

        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        ' DefaultExt adds ".jpg" when the user types a name without an extension.
        SaveFileDialog1.DefaultExt = "jpg" 'mette il finale

        ' The file name box starts out showing the "*.jpg" pattern.
        SaveFileDialog1.FileName = "*.jpg" 'nome del file
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            nf = SaveFileDialog1.FileName
            ' The image is always JPEG-encoded, even if the user chooses the "Tutti i file" filter
            ' and gives another extension.
            If gs_punpro = TipoProva.spt Then
                Call SalvaDisegnoSpt(nf)
            ElseIf gs_punpro = TipoProva.cpt Then
                Call SalvaDisegnoCpt(nf)
            ElseIf gs_punpro = TipoProva.dp Then
                Call SalvaDisegnoDp(nf)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows the page setup dialog modally; the dialog result is not checked.
    ''' </summary>
    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Names the print job after the current test, then prints if the user confirms the print
    ''' dialog.
    ''' </summary>
    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click

        If gs_punpro = TipoProva.spt Then
            PrintDocument1.DocumentName = "IS GeoStrati - SPT"
        ElseIf gs_punpro = TipoProva.cpt Then
            PrintDocument1.DocumentName = "IS GeoStrati - CPT"
        ElseIf gs_punpro = TipoProva.dp Then
            PrintDocument1.DocumentName = "IS GeoStrati - DP"
        End If

        ' Print raises PrintPage, handled further down, which draws the table into the page
        ' margins.
        If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub
#Region "Copia negli appunti"

    ''' <summary>
    ''' Builds a text grid with gs_numris + 2 entries in its first index and 12 in its second, then
    ''' passes it to MideVan.AppAppunti.CSVCopia2. Entry 0 holds the title, entry 1 the headings
    ''' with units, and entry r the values of result r - 2. With 10 results the grid is str(11, 11).
    ''' </summary>
    Private Sub CopiaInAppuntiSPT()
        Dim r As Integer
        Dim nrx As Integer  'N. di righe
        Dim ncy As Integer  'N. di colonne
        ' The working arrays have upper bound gs_numris. Grid entry r maps back to result point r
        ' - 2 in every loop below.
        Dim nsptstr(gs_numris) As Double
        ' Layer indexes are Integer here, while the drawing routines keep them as Double; both are
        ' used as indexes into the per-layer choice arrays.
        Dim ris(gs_numris) As Integer                'Numero strato
        Dim nstr_old As Integer                      'Memorizza lo stato precedente
        ' Scratch text for the fields whose values are built as strings. Each matching branch
        ' overwrites its entry before the field is written.
        Dim run(gs_numris) As String
        Dim str(,) As String
        Dim testo(,) As String

        ' Only exactly zero takes this path. The notice is still sent through CSVCopia2, as a 1 by
        ' 1 grid.
        If gs_numris = 0 Then
            ReDim testo(0, 0)
            testo(0, 0) = "Calcoli non eseguiti."
            MideVan.AppAppunti.CSVCopia2(testo)
            Exit Sub
        End If

        ' ncy sizes the first index of the grid, one entry per point plus the title and heading
        ' entries, even though the note next to its declaration calls it columns.
        ncy = gs_numris + 2

        ' nrx sizes the second index, one field per quantity, from depth through Vs.
        nrx = 12

        'Dimensiono la matrice che conterrà il testo
        ReDim str(ncy - 1, nrx - 1)

        str(0, 0) = "Risultati per la prova S.P.T."

        ' The rest of entry 0 is filled with empty strings, so the title entry holds no Nothing
        ' fields.
        For r = 1 To nrx - 1
            str(0, r) = ""
        Next r


        ' In the loop below, depths are copied with CStr, so they keep every digit of the stored
        ' Double, where the drawn table rounds them to two decimals.
        str(1, 0) = "Quota" & " " & "[m]"
        For r = 2 To ncy - 1
            'scrivo le quote e nello stesso ciclo faccio i conti

            str(r, 0) = CStr(gs_risz(r - 2))
            ' Layer index and blow count are computed in the depth loop, because every later field
            ' of the point needs ris(r - 2).
            ris(r - 2) = StratoQuota(gs_risz(r - 2))
            nsptstr(r - 2) = CalcNSptQuota(gs_risz(r - 2))

        Next r

        str(1, 1) = "N. strato"
        For r = 2 To ncy - 1

            ' Same labelling rule as the drawn table. Fields of points that continue a layer are
            ' never assigned and remain Nothing in the grid.
            If r - 2 = 0 Then
                str(r, 1) = "Strato 1"
                nstr_old = 0
            Else
                If ris(r - 2) <> nstr_old Then
                    ' The index is incremented before concatenation, so index 1 reads "Strato 2".
                    str(r, 1) = "Strato " & ris(r - 2) + 1
                End If
                nstr_old = ris(r - 2)
            End If
        Next r

        str(1, 2) = "Nspt"
        For r = 2 To ncy - 1
            ' The blow count is written with one decimal.
            str(r, 2) = String.Format("{0:N1}", nsptstr(r - 2))
        Next r
        str(1, 3) = "Dr [%]"
        For r = 2 To ncy - 1

            ' The Dr choice is looked up by the point's layer through ris, with the same cases as
            ' the drawn SPT table.
            Select Case gs_spt_dr(ris(r - 2))
                Case DrCorrelSPT.bazara
                    If gs_spt_dr_bazara Then
                        ' The Double result becomes text through VB's default conversion when it
                        ' is assigned to run.
                        run(r - 2) = gs_risspt_dr_bazara(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelSPT.cubish
                    If gs_spt_dr_cubish Then
                        run(r - 2) = gs_risspt_dr_cubish(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelSPT.gibhol
                    If gs_spt_dr_gibhol Then
                        run(r - 2) = gs_risspt_dr_gibhol(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelSPT.meyerh
                    If gs_spt_dr_meyerh Then
                        run(r - 2) = gs_risspt_dr_meyerh(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelSPT.nessun
                    run(r - 2) = "Non calcolato"
                Case DrCorrelSPT.scmeze
                    If gs_spt_dr_scmeze Then
                        run(r - 2) = gs_risspt_dr_scmeze(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelSPT.skempt
                    If gs_spt_dr_skempt Then
                        run(r - 2) = gs_risspt_dr_skempt(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            ' run already holds text, so the N0 pattern leaves it as stored.
            str(r, 3) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 4) = "Fi [gradi]"
        For r = 2 To ncy - 1
            ' The friction angle follows the same per-layer choice and flag pattern as Dr.
            Select Case gs_spt_fi(ris(r - 2))
                Case FiCorrelSPT.demello
                    If gs_spt_fi_demello Then
                        run(r - 2) = gs_risspt_fi_demello(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.hathuc
                    If gs_spt_fi_hatuch Then
                        run(r - 2) = gs_risspt_fi_hatuch(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.malcev
                    If gs_spt_fi_malcev Then
                        run(r - 2) = gs_risspt_fi_malcev(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.meyer1
                    If gs_spt_fi_meyer1 Then
                        run(r - 2) = gs_risspt_fi_meyer1(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.meyer2
                    If gs_spt_fi_meyer2 Then
                        run(r - 2) = gs_risspt_fi_meyer2(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.mitchell
                    If gs_spt_fi_mitchel Then
                        run(r - 2) = gs_risspt_fi_mitchel(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.nessun
                    run(r - 2) = "Non calcolato"
                Case FiCorrelSPT.owasiwas
                    If gs_spt_fi_owaiwa Then
                        run(r - 2) = gs_risspt_fi_owaiwa(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.pechans
                    If gs_spt_fi_peckhan Then
                        run(r - 2) = gs_risspt_fi_peckhan(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.schm75
                    If gs_spt_fi_schmer75 Then
                        run(r - 2) = gs_risspt_fi_schmer75(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.schm78
                    If gs_spt_fi_schmer78 Then
                        run(r - 2) = gs_risspt_fi_schmer78(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.shifukJNR
                    If gs_spt_fi_shifukjnr Then
                        run(r - 2) = gs_risspt_fi_shifukjnr(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.shifukRBS
                    If gs_spt_fi_shifukrbs Then
                        run(r - 2) = gs_risspt_fi_shifukrbs(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelSPT.sowers
                    If gs_spt_fi_sowers Then
                        run(r - 2) = gs_risspt_fi_sowers(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If

            End Select
            str(r, 4) = String.Format("{0:N0}", run(r - 2))
        Next r
        str(1, 5) = "E" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' Range correlations here are always copied as "min-max", with both ends in default
            ' number text and even when they are equal; the drawn table collapses equal ends into
            ' one rounded value.
            Select Case gs_spt_e(ris(r - 2))
                Case ECorrelSPT.burbur
                    If gs_spt_e_burbur Then
                        run(r - 2) = gs_risspt_emin_burbur(r - 2) & "-" & gs_risspt_emax_burbur(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelSPT.dapoll
                    If gs_spt_e_dapoll Then
                        run(r - 2) = gs_risspt_e_dapoll(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelSPT.jamiol
                    If gs_spt_e_jamiol Then
                        run(r - 2) = gs_risspt_e_jamiol(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelSPT.nessun
                    run(r - 2) = "Non calcolato"
                Case ECorrelSPT.schmen
                    If gs_spt_e_scmenz Then
                        run(r - 2) = gs_risspt_e_scmenz(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelSPT.schmer
                    If gs_spt_e_schmer Then
                        run(r - 2) = gs_risspt_e_schmer(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelSPT.stroud
                    If gs_spt_e_stroud Then
                            ' The stroud range is joined with "-" and no spaces, like burbur
                            ' above.
                            run(r - 2) = gs_risspt_emin_stroud(r - 2) _
                                            & "-" & gs_risspt_emax_stroud(r - 2)

                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelSPT.tornag
                    If gs_spt_e_tornag Then
                        run(r - 2) = gs_risspt_e_tornag(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelSPT.webb
                    If gs_spt_e_webb Then
                        run(r - 2) = gs_risspt_e_webb(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            ' The E text is written as built, because N0 does not reformat a String.
            str(r, 5) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 6) = "G" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' The shear modulus uses the same choices and flags as the drawn SPT table.
            Select Case gs_spt_g(ris(r - 2))
                Case GCorrelSPT.crespvan
                    If gs_spt_g_crespvan Then
                        run(r - 2) = gs_risspt_g_crespvan(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case GCorrelSPT.nessun
                    run(r - 2) = "Non calcolato"
                Case GCorrelSPT.ohsaiwas
                    If gs_spt_g_ohsaiwas Then
                        run(r - 2) = gs_risspt_g_ohsaiwas(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case GCorrelSPT.ohtagoto
                    If gs_spt_g_othagoto Then
                        run(r - 2) = gs_risspt_g_othagoto(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            str(r, 6) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 7) = "Cu" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' Cu values go into the grid already formatted with two decimals, so they arrive
            ' rounded, unlike the fields built through run. The drawn table shows three decimals.
            Select Case gs_spt_cu(ris(r - 2))
                Case CuCorrelSPT.dm7
                    If gs_spt_cu_dm7 Then
                        str(r, 7) = String.Format("{0:N2}", gs_risspt_cu_dm7(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
                Case CuCorrelSPT.nessun
                    str(r, 7) = "Non calcolato"
                Case CuCorrelSPT.sanglerat
                    If gs_spt_cu_sanglerat Then
                        str(r, 7) = String.Format("{0:N2}", gs_risspt_cu_sanglerat(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
                Case CuCorrelSPT.shiofuk
                    If gs_spt_cu_shioifu Then
                        str(r, 7) = String.Format("{0:N2}", gs_risspt_cu_shioifu(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
                Case CuCorrelSPT.terzpeck
                    If gs_spt_cu_terpeck Then
                        str(r, 7) = String.Format("{0:N2}", gs_risspt_cu_terpeck(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
            End Select

        Next r


        str(1, 8) = "M" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' The edometric modulus has two named correlations plus nessun.
            Select Case gs_spt_m(ris(r - 2))
                Case MCorrelSPT.farrent
                    If gs_spt_m_farrent Then
                        run(r - 2) = gs_risspt_m_farrent(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case MCorrelSPT.menzmal
                    If gs_spt_m_menzmal Then
                        run(r - 2) = gs_risspt_m_menzmal(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case MCorrelSPT.nessun
                    run(r - 2) = "Non calcolato"
            End Select
            str(r, 8) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 9) = "Liq [-]"
        For r = 2 To ncy - 1
            ' Liquefaction values pass through run as text, so they keep the digits of their
            ' default conversion rather than the two decimals shown on screen.
            Select Case gs_spt_liq(ris(r - 2))
                Case LiqCorrelSPT.iwasaki
                    If gs_spt_liq_iwa Then
                        run(r - 2) = gs_liq_fi_iwa(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case LiqCorrelSPT.seed
                    If gs_spt_liq_see Then
                        run(r - 2) = gs_liq_fi_see(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case LiqCorrelSPT.nessun
                    run(r - 2) = "Non calcolato"
                Case LiqCorrelSPT.seedidriss
                    If gs_spt_liq_sid Then
                        run(r - 2) = gs_liq_fi_sid(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case LiqCorrelSPT.tokiyoshi
                    If gs_spt_liq_tok Then
                        run(r - 2) = gs_liq_fi_tok(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            str(r, 9) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 10) = "Eu" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' Eu is always copied as a "min-max" range, even when both ends are equal.
            Select Case gs_spt_eu(ris(r - 2))
                Case EuCorrelSPT.stroud
                    If gs_spt_eu_stroud Then
                        run(r - 2) = gs_risspt_eumin_stroud(r - 2) & "-" & gs_risspt_eumax_stroud(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case EuCorrelSPT.nessun
                    run(r - 2) = "Non calcolato"
            End Select
            str(r, 10) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 11) = "Vs [m/s]"
        For r = 2 To ncy - 1
            ' Vs values also pass through run, so the N2 pattern below leaves their text
            ' unchanged.
            Select Case gs_spt_vs(ris(r - 2))
                Case VsCorrelSPT.ohtgot
                    If gs_spt_vs_ohtgot Then
                        run(r - 2) = gs_risspt_vs_ohtgot(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case VsCorrelSPT.yosmot
                    If gs_spt_vs_yosmot Then
                        run(r - 2) = gs_risspt_vs_yosmot(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case VsCorrelSPT.nessun
                    run(r - 2) = "Non calcolato"
            End Select
            str(r, 11) = String.Format("{0:N2}", run(r - 2))
        Next r


        'Copio negli appunti
        MideVan.AppAppunti.CSVCopia2(str)

    End Sub

    ''' <summary>
    ''' Builds the CPT clipboard grid: the title in entry 0, headings in entry 1, and point r - 2 in
    ''' entry r, each entry with 11 fields (depth, layer, qc, Dr, friction angle, E, G, Su, M, OCR
    ''' and k0). It then passes the grid to MideVan.AppAppunti.CSVCopia2. Values come from the same
    ''' gs_cpt_* choices, flags and gs_riscpt_* arrays as the drawn CPT table, but the formatting of
    ''' some fields differs from the screen.
    ''' </summary>
    Private Sub CopiaInAppuntiCPT()


        Dim r As Integer
        Dim nrx As Integer  'N. di righe
        Dim ncy As Integer  'N. di colonne
        Dim qsc(gs_numris) As Double                 'Valore di qc
        Dim ris(gs_numris) As Integer                'Numero strato
        ' Second output of CalcQcQuota, overwritten for every point.
        Dim drut As Double
        Dim nstr_old As Integer                      'Memorizza lo stato precedente
        Dim run(gs_numris) As String
        Dim risocr() As Double                       'Risultati grado di sovraconsolidazione
        Dim risk0() As Double                        'Risultati coefficiente di spinta a riposo
        Dim str(,) As String
        Dim testo(,) As String

        ' Only a count of exactly zero sends the "Calcoli non eseguiti." notice as a 1 by 1 grid.
        If gs_numris = 0 Then
            ReDim testo(0, 0)
            testo(0, 0) = "Calcoli non eseguiti."
            MideVan.AppAppunti.CSVCopia2(testo)
            Exit Sub
        End If

        ' One entry per point plus the title and heading entries; 10 points give 12.
        ncy = gs_numris + 2

        ' Eleven fields per entry, from depth through k0.
        nrx = 11

        'Dimensiono la matrice che conterrà il testo
        ReDim str(ncy - 1, nrx - 1)

        str(0, 0) = "Risultati per la prova C.P.T."

        ' Empty strings fill the rest of the title entry.
        For r = 1 To nrx - 1
            str(0, r) = ""
        Next r


        str(1, 0) = "Quota" & " " & "[m]"
        For r = 2 To ncy - 1
            'scrivo le quote e nello stesso ciclo faccio i conti

            str(r, 0) = CStr(gs_risz(r - 2))
            ' Layer indexes are stored first for the per-layer lookups that follow.
            ris(r - 2) = StratoQuota(gs_risz(r - 2))
            ' qc for each depth is stored in qsc before the qc field is written.
            CalcQcQuota(gs_risz(r - 2), qsc(r - 2), drut)

        Next r

        str(1, 1) = "N. strato"
        For r = 2 To ncy - 1

            ' Layer labels follow the same rule as the drawn table; continuation entries stay
            ' Nothing.
            If r - 2 = 0 Then
                str(r, 1) = "Strato 1"
                nstr_old = 0
            Else
                If ris(r - 2) <> nstr_old Then
                    ' The index is incremented before concatenation.
                    str(r, 1) = "Strato " & ris(r - 2) + 1
                End If
                nstr_old = ris(r - 2)
            End If
        Next r

        str(1, 2) = "Qc" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' Here qc is scaled first and formatted afterwards. With 3.456 and a factor of 1000
            ' the field reads 3,456.00 in an English culture, where the drawn table shows 3460.
            str(r, 2) = String.Format("{0:N2}", qsc(r - 2) * umis_tens_moltMPa)
        Next r

        str(1, 3) = "Dr [%]"
        For r = 2 To ncy - 1
            ' Dr is chosen per layer from gs_cpt_dr and written as the text of the stored Double.
            Select Case gs_cpt_dr(ris(r - 2))
                Case DrCorrelCPT.baldi
                    If gs_cpt_dr_baldi Then
                        run(r - 2) = gs_riscpt_dr_baldi(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelCPT.harman
                    If gs_cpt_dr_harman Then
                        run(r - 2) = gs_riscpt_dr_harman(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelCPT.jamiol
                    If gs_cpt_dr_jamiol Then
                        run(r - 2) = gs_riscpt_dr_jamiol(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelCPT.lancellotta
                    If gs_cpt_dr_lancel Then
                        run(r - 2) = gs_riscpt_dr_lancel(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelCPT.nessun
                    run(r - 2) = "Non calcolato"
                Case DrCorrelCPT.schmertmann
                    If gs_cpt_dr_schmer Then
                        run(r - 2) = gs_riscpt_dr_schmer(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            str(r, 3) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 4) = "Fi [gradi]"
        For r = 2 To ncy - 1
            ' The friction angle follows the same pattern with the CPT correlations.
            Select Case gs_cpt_fi(ris(r - 2))
                Case FiCorrelCPT.caquot
                    If gs_cpt_fi_caquot Then
                        run(r - 2) = gs_riscpt_fi_caquot(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelCPT.debeer
                    If gs_cpt_fi_debeer Then
                        run(r - 2) = gs_riscpt_fi_debeer(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelCPT.durmitc
                    If gs_cpt_fi_durmit Then
                        run(r - 2) = gs_riscpt_fi_durmit(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelCPT.kleven
                    If gs_cpt_fi_kleven Then
                        run(r - 2) = gs_riscpt_fi_kleven(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelCPT.koppeyan
                    If gs_cpt_fi_koppej Then
                        run(r - 2) = gs_riscpt_fi_koppej(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelCPT.nessun
                    run(r - 2) = "Non calcolato"
                Case FiCorrelCPT.robcam
                    If gs_cpt_fi_robcam Then
                        run(r - 2) = gs_riscpt_fi_robcam(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelCPT.schmer
                    If gs_cpt_fi_schmert Then
                        run(r - 2) = gs_riscpt_fi_schmert(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            str(r, 4) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 5) = "E" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' CPT moduli are formatted to two decimals while being built, so these fields are
            ' already rounded. jamiol and bowles are joined as "min-max".
            Select Case gs_cpt_e(ris(r - 2))
                Case ECorrelCPT.jamiol
                    If gs_cpt_E_jamiol Then
                        ' The range is always written with both ends, even when they match.
                        run(r - 2) = String.Format("{0:N2}", gs_riscpt_Emin_jamiol(r - 2)) & "-" & _
                                     String.Format("{0:N2}", gs_riscpt_Emax_jamiol(r - 2))
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelCPT.nessun
                    run(r - 2) = "Non calcolato"
                Case ECorrelCPT.schmer
                    If gs_cpt_E_schmert Then
                        run(r - 2) = String.Format("{0:N2}", gs_riscpt_E_schmert(r - 2))
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelCPT.debeer
                    If gs_cpt_E_debeer Then
                        run(r - 2) = String.Format("{0:N2}", gs_riscpt_E_debeer(r - 2))
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelCPT.bowles
                    If gs_cpt_E_bowles Then
                        run(r - 2) = String.Format("{0:N2}", gs_riscpt_Emin_bowles(r - 2)) & "-" & _
                                          String.Format("{0:N2}", gs_riscpt_Emax_bowles(r - 2))
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            ' run holds text, so N0 leaves the two-decimal strings untouched.
            str(r, 5) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 6) = "G" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' The shear modulus is written as default number text.
            Select Case gs_cpt_g(ris(r - 2))
                Case GCorrelCPT.imatom
                    If gs_cpt_G_imatom Then
                        run(r - 2) = gs_riscpt_G_imatom(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case GCorrelCPT.nessun
                    run(r - 2) = "Non calcolato"
                Case GCorrelCPT.mayrix
                    If gs_cpt_G_mayrix Then
                        run(r - 2) = gs_riscpt_G_mayrix(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            str(r, 6) = String.Format("{0:N0}", run(r - 2))
        Next r

        str(1, 7) = "Su" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' Su ranges are always written as "min - max" with three decimals, even when both ends
            ' are equal; the drawn table collapses equal ends.
            Select Case gs_cpt_su(ris(r - 2))
                Case SuCorrelCPT.levbal
                    If gs_cpt_Su_levbal Then
                        ' levbal writes its range straight into the grid, bypassing run.
                        str(r, 7) = String.Format("{0:N3} - {1:N3}", gs_riscpt_Sumin_levbal(r - 2), gs_riscpt_Sumax_levbal(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
                Case SuCorrelCPT.nessun
                    str(r, 7) = "Non calcolato"
                Case SuCorrelCPT.racagi
                    If gs_cpt_su_agi77 Then
                        str(r, 7) = String.Format("{0:N3} - {1:N3}", gs_riscpt_Sumin_agi77(r - 2), gs_riscpt_Sumax_agi77(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
                Case SuCorrelCPT.lumeid
                    If gs_cpt_su_lumeid Then
                        str(r, 7) = String.Format("{0:N3}", gs_riscpt_Su_lumeid(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
            End Select
        Next r

        str(1, 8) = "M" & " " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' The confined modulus choices are lumchr, mitgar or nessun.
            Select Case gs_cpt_m(ris(r - 2))
                Case MCorrelCPT.lumchr
                    If gs_cpt_M_lumnchri Then
                        run(r - 2) = gs_riscpt_M_lumnchri(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case MCorrelCPT.mitgar
                    If gs_cpt_M_mitgard Then
                        run(r - 2) = gs_riscpt_M_mitgard(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case MCorrelCPT.nessun
                    run(r - 2) = "Non calcolato"
            End Select
            str(r, 8) = String.Format("{0:N0}", run(r - 2))
        Next r



        ' OCR is dimensionless and is written with two decimals.
        str(1, 9) = "OCR" & " " & "[-]"
        ' risocr keeps a numeric copy of each OCR value written.
        ReDim risocr(gs_numris)
        For r = 2 To ncy - 1
            ' A choice outside mayhol, sully and nessun leaves the field Nothing.
            Select Case gs_cpt_ocr(ris(r - 2))
                Case OCRCorrelCPT.mayhol
                    If gs_cpt_ocr_mayhol Then
                        risocr(r - 2) = gs_riscpt_ocr_mayhol(r - 2)

                        str(r, 9) = String.Format("{0:N2}", risocr(r - 2))
                    Else
                        str(r, 9) = "Non calcolato"
                    End If
                Case OCRCorrelCPT.nessun
                    str(r, 9) = "Non calcolato"
                Case OCRCorrelCPT.sully
                    If gs_cpt_ocr_sully Then
                        risocr(r - 2) = gs_riscpt_ocr_sully(r - 2)

                        str(r, 9) = String.Format("{0:N2}", risocr(r - 2))
                    Else
                        str(r, 9) = "Non calcolato"
                    End If
            End Select

        Next r
        ' risk0 is allocated before the k0 loop, with upper bound gs_numris.
        ReDim risk0(gs_numris)
        str(1, 10) = "k0 [-]"
        For r = 2 To ncy - 1
            ' Only kulmay and nessun are handled; any other choice leaves the field Nothing.
            Select Case gs_cpt_k0(ris(r - 2))
                Case KoCorrelCPT.kulmay
                    If gs_cpt_k0_kulmay Then
                        risk0(r - 2) = gs_riscpt_k0_kulmay(r - 2)

                        str(r, 10) = String.Format("{0:N2}", risk0(r - 2))
                    Else
                        str(r, 10) = "Non calcolato"
                    End If
                Case KoCorrelCPT.nessun

                    str(r, 10) = "Non calcolato"
            End Select

        Next r

        'Copio negli appunti
        MideVan.AppAppunti.CSVCopia2(str)


    End Sub

    ''' <summary>
    ''' Builds the DP clipboard grid: the title in entry 0, headings in entry 1, and point r - 2 in
    ''' entry r, each entry with 11 fields (depth, layer, Ndp, Dr, friction angle, E, G, Cu, M, Eu
    ''' and Vs), then passes it to MideVan.AppAppunti.CSVCopia2. Like the drawn DP table, it chooses
    ''' correlations through the gs_dp_* arrays, except for Cu, and reads the gs_spt_* flags and
    ''' gs_risspt_* results.
    ''' </summary>
    Private Sub CopiaInAppuntiDP()
        Dim r As Integer
        Dim nrx As Integer  'N. di righe
        Dim ncy As Integer  'N. di colonne
        Dim ndpstr(gs_numris) As Double              'Valore di Ndp
        Dim ris(gs_numris) As Integer                'Numero strato
        Dim nstr_old As Integer                      'Memorizza lo stato precedente
        Dim run(gs_numris) As String
        ' Filled by CalcNdpQuota next to ndpstr; only ndpstr is copied.
        Dim ndp(gs_numris) As Double
        Dim str(,) As String
        Dim testo(,) As String

        ' Only a count of exactly zero sends the notice grid.
        If gs_numris = 0 Then
            ReDim testo(0, 0)
            testo(0, 0) = "Calcoli non eseguiti."
            MideVan.AppAppunti.CSVCopia2(testo)
            Exit Sub
        End If

        ' One entry per point plus two, for the title and the headings.
        ncy = gs_numris + 2
        ' Eleven fields: the DP grid has no liquefaction field.
        nrx = 11

        'Dimensiono la matrice che conterrà il testo
        ReDim str(ncy - 1, nrx - 1)
        ' The title goes in the first field of entry 0.
        str(0, 0) = "Risultati per la prova D.P."
        ' The remaining title fields get empty strings.
        For r = 1 To nrx - 1
            str(0, r) = ""
        Next r

        'CALCOLI
        'RIGA QUOTA
        str(1, 0) = "Quota" & " " & "[m]"
        For r = 2 To ncy - 1
            ' Depths are copied with CStr, keeping every digit of the stored value.
            str(r, 0) = CStr(gs_risz(r - 2))
            ' Layer indexes for the per-layer lookups in every later loop.
            ris(r - 2) = StratoQuota(gs_risz(r - 2))
            ' Ndp for the depth lands in ndpstr before the Ndp field is written.
            Call CalcNdpQuota(gs_risz(r - 2), ndpstr(r - 2), ndp(r - 2))
        Next r

        'RIGA NUMERO STRATO
        str(1, 1) = "N. strato"
        For r = 2 To ncy - 1
            ' The first point always reads "Strato 1"; later points get a label only where the
            ' layer changes.
            If r - 2 = 0 Then
                str(r, 1) = "Strato 1"
                nstr_old = 0
            Else
                If ris(r - 2) <> nstr_old Then
                    ' The index is incremented before concatenation.
                    str(r, 1) = "Strato " & ris(r - 2) + 1
                End If
                nstr_old = ris(r - 2)
            End If
        Next r

        'RIGA Ndp
        str(1, 2) = "Ndp"
        For r = 2 To ncy - 1
            ' Ndp is written with one decimal.
            str(r, 2) = String.Format("{0:N1}", ndpstr(r - 2))
        Next r

        'RIGA Dr
        str(1, 3) = "Dr [%]"
        For r = 2 To ncy - 1
            ' The Dr choice comes from gs_dp_dr; values and flags come from the SPT names.
            Select Case gs_dp_dr(ris(r - 2))
                Case DrCorrelDP.bazara
                    ' The bazara flag and results are the same arrays the SPT grid copies.
                    If gs_spt_dr_bazara Then
                        run(r - 2) = gs_risspt_dr_bazara(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelDP.gibhol
                    If gs_spt_dr_gibhol Then
                        run(r - 2) = gs_risspt_dr_gibhol(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelDP.meyerh
                    If gs_spt_dr_meyerh Then
                        run(r - 2) = gs_risspt_dr_meyerh(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelDP.nessun
                    run(r - 2) = "Non calcolato"
                Case DrCorrelDP.scmeze
                    If gs_spt_dr_scmeze Then
                        run(r - 2) = gs_risspt_dr_scmeze(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case DrCorrelDP.skempt
                    If gs_spt_dr_skempt Then
                        run(r - 2) = gs_risspt_dr_skempt(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            str(r, 3) = String.Format("{0:N0}", run(r - 2))
        Next r

        'RIGA Fi
        str(1, 4) = "Fi [gradi]"
        For r = 2 To ncy - 1
            ' The friction angle choice comes from gs_dp_fi, with the SPT flags and results.
            Select Case gs_dp_fi(ris(r - 2))
                Case FiCorrelDP.demello
                    If gs_spt_fi_demello Then
                        run(r - 2) = gs_risspt_fi_demello(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.hathuc
                    If gs_spt_fi_hatuch Then
                        run(r - 2) = gs_risspt_fi_hatuch(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.malcev
                    If gs_spt_fi_malcev Then
                        run(r - 2) = gs_risspt_fi_malcev(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.meyer1
                    If gs_spt_fi_meyer1 Then
                        run(r - 2) = gs_risspt_fi_meyer1(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.meyer2
                    If gs_spt_fi_meyer2 Then
                        run(r - 2) = gs_risspt_fi_meyer2(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.mitchell
                    If gs_spt_fi_mitchel Then
                        run(r - 2) = gs_risspt_fi_mitchel(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.nessun
                    run(r - 2) = "Non calcolato"
                Case FiCorrelDP.owasiwas
                    If gs_spt_fi_owaiwa Then
                        run(r - 2) = gs_risspt_fi_owaiwa(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.pechans
                    If gs_spt_fi_peckhan Then
                        run(r - 2) = gs_risspt_fi_peckhan(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.schm75
                    If gs_spt_fi_schmer75 Then
                        run(r - 2) = gs_risspt_fi_schmer75(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.schm78
                    If gs_spt_fi_schmer78 Then
                        run(r - 2) = gs_risspt_fi_schmer78(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.shifukJNR
                    If gs_spt_fi_shifukjnr Then
                        run(r - 2) = gs_risspt_fi_shifukjnr(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.shifukRBS
                    If gs_spt_fi_shifukrbs Then
                        run(r - 2) = gs_risspt_fi_shifukrbs(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case FiCorrelDP.sowers
                    If gs_spt_fi_sowers Then
                        run(r - 2) = gs_risspt_fi_sowers(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If

            End Select
            str(r, 4) = String.Format("{0:N0}", run(r - 2))
        Next r

        'RIGA E modulo elastico
        str(1, 5) = "E " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' The E choice comes from gs_dp_e. burbur and stroud are always copied as "min-max".
            Select Case gs_dp_e(ris(r - 2))
                Case ECorrelDP.burbur
                    If gs_spt_e_burbur Then
                        ' Both ends are written in default number text, joined without spaces.
                        run(r - 2) = gs_risspt_emin_burbur(r - 2) & "-" & gs_risspt_emax_burbur(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelDP.dapoll
                    If gs_spt_e_dapoll Then
                        run(r - 2) = gs_risspt_e_dapoll(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelDP.jamiol
                    If gs_spt_e_jamiol Then
                        run(r - 2) = gs_risspt_e_jamiol(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelDP.nessun
                    run(r - 2) = "Non calcolato"
                Case ECorrelDP.schmen
                    If gs_spt_e_scmenz Then
                        run(r - 2) = gs_risspt_e_scmenz(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelDP.schmer
                    If gs_spt_e_schmer Then
                        run(r - 2) = gs_risspt_e_schmer(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelDP.stroud
                    If gs_spt_e_stroud Then
                        run(r - 2) = gs_risspt_emin_stroud(r - 2) & "-" & gs_risspt_emax_stroud(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelDP.tornag
                    If gs_spt_e_tornag Then
                        run(r - 2) = gs_risspt_e_tornag(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case ECorrelDP.webb
                    If gs_spt_e_webb Then
                        run(r - 2) = gs_risspt_e_webb(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            str(r, 5) = String.Format("{0:N0}", run(r - 2))
        Next r

        'Riga G modulo di taglio iniziale
        str(1, 6) = "G " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' The shear modulus choice comes from gs_dp_g.
            Select Case gs_dp_g(ris(r - 2))
                Case GCorrelDP.crespvan
                    If gs_spt_g_crespvan Then
                        run(r - 2) = gs_risspt_g_crespvan(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case GCorrelDP.nessun
                    run(r - 2) = "Non calcolato"
                Case GCorrelDP.ohsaiwas
                    If gs_spt_g_ohsaiwas Then
                        run(r - 2) = gs_risspt_g_ohsaiwas(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case GCorrelDP.ohtagoto
                    If gs_spt_g_othagoto Then
                        run(r - 2) = gs_risspt_g_othagoto(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
            End Select
            str(r, 6) = String.Format("{0:N0}", run(r - 2))
        Next r

        'RIGA Cu  Resistenza non drenata
        str(1, 7) = "Cu " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' Cu is looked up through gs_spt_cu, like the drawn DP table, and written with two
            ' decimals.
            Select Case gs_spt_cu(ris(r - 2))
                Case CuCorrelSPT.dm7
                    If gs_spt_cu_dm7 Then
                        ' The formatted number goes straight into the grid, bypassing run.
                        str(r, 7) = String.Format("{0:N2}", gs_risspt_cu_dm7(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
                Case CuCorrelSPT.nessun
                    str(r, 7) = "Non calcolato"
                Case CuCorrelSPT.sanglerat
                    If gs_spt_cu_sanglerat Then
                        str(r, 7) = String.Format("{0:N2}", gs_risspt_cu_sanglerat(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
                Case CuCorrelSPT.shiofuk
                    If gs_spt_cu_shioifu Then
                        str(r, 7) = String.Format("{0:N2}", gs_risspt_cu_shioifu(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
                Case CuCorrelSPT.terzpeck
                    If gs_spt_cu_terpeck Then
                        str(r, 7) = String.Format("{0:N2}", gs_risspt_cu_terpeck(r - 2))
                    Else
                        str(r, 7) = "Non calcolato"
                    End If
            End Select
        Next r

        'RIGA M 
        str(1, 8) = "M " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' The edometric modulus choice comes from gs_dp_m.
            Select Case gs_dp_m(ris(r - 2))
                Case MCorrelDP.farrent
                    If gs_spt_m_farrent Then
                        run(r - 2) = gs_risspt_m_farrent(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case MCorrelDP.menzmal
                    If gs_spt_m_menzmal Then
                        run(r - 2) = gs_risspt_m_menzmal(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case MCorrelDP.nessun
                    run(r - 2) = "Non calcolato"
            End Select
            str(r, 8) = String.Format("{0:N0}", run(r - 2))
        Next r

        'RIGA Eu modulo non drenato
        str(1, 9) = "Eu " & umis_tens_scritta
        For r = 2 To ncy - 1
            ' The Eu choice comes from gs_dp_eu. The stroud range is always copied with both ends.
            Select Case gs_dp_eu(ris(r - 2))
                Case EuCorrelDP.stroud
                    If gs_spt_eu_stroud Then
                        ' The ends are joined with "-" and no spaces.
                        run(r - 2) = gs_risspt_eumin_stroud(r - 2) & "-" & gs_risspt_eumax_stroud(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case EuCorrelDP.nessun
                    run(r - 2) = "Non calcolato"
            End Select
            str(r, 9) = String.Format("{0:N0}", run(r - 2))
        Next r

        'RIGA Vs onde di taglio
        str(1, 10) = "Vs [m/s]"
        For r = 2 To ncy - 1
            ' The Vs choice comes from gs_dp_vs, and the values pass through run as text.
            Select Case gs_dp_vs(ris(r - 2))
                Case VsCorrelDP.ohtgot
                    If gs_spt_vs_ohtgot Then
                        run(r - 2) = gs_risspt_vs_ohtgot(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case VsCorrelDP.yosmot
                    If gs_spt_vs_yosmot Then
                        run(r - 2) = gs_risspt_vs_yosmot(r - 2)
                    Else
                        run(r - 2) = "Non calcolato"
                    End If
                Case VsCorrelDP.nessun
                    run(r - 2) = "Non calcolato"
            End Select
            ' N2 does not reformat the text in run, so Vs keeps its default conversion.
            str(r, 10) = String.Format("{0:N2}", run(r - 2))
        Next r


        'Copio negli appunti
        MideVan.AppAppunti.CSVCopia2(str)

    End Sub

#End Region

#Region "Salva immagine su file"

    ''' <summary>
    ''' Renders the SPT table off screen at the panel's full virtual size and writes it to nf as a
    ''' JPEG.
    ''' </summary>
    Private Sub SalvaDisegnoSpt(ByVal nf As String)

        Dim bmp As Bitmap
        Dim gr As Graphics

        ' The bitmap takes AutoScrollMinSize, so a 10-point SPT export is 950 by 600 pixels
        ' whatever part of the panel is visible.
        bmp = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        gr = Graphics.FromImage(bmp)

        ' A new bitmap starts transparent and JPEG stores no alpha, so the white clear gives the
        ' image its background.
        gr.Clear(Color.White)

        ' The table is drawn from origin 0,0, without the scroll offset that Paint applies, so the
        ' whole table lands in the image.
        Call Me.DisegnaSptUtente(gr, New System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height))
        ' The Graphics is released once drawing is complete and before the bitmap is saved.
        gr.Dispose()
        ' Finally frees the bitmap even when Save throws, for example on a path that cannot be
        ' written; the exception still propagates to the button handler.
        Try
            bmp.Save(nf, ImageFormat.Jpeg)
        Finally
            bmp.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Renders the CPT table into a bitmap of the panel's virtual size and saves it to nf as a
    ''' JPEG.
    ''' </summary>
    Private Sub SalvaDisegnoCpt(ByVal nf As String)

        Dim bmp As Bitmap
        Dim gr As Graphics

        ' The bitmap has the same size that Load set for the panel, 950 pixels wide for CPT.
        bmp = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        gr = Graphics.FromImage(bmp)

        ' White background, because the new bitmap is transparent and JPEG has no alpha.
        gr.Clear(Color.White)

        ' Drawn at origin 0,0, so the export ignores the current scroll position.
        Call Me.DisegnaCptUtente(gr, New System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height))
        gr.Dispose()
        ' The bitmap is disposed even if encoding or writing fails.
        Try
            bmp.Save(nf, ImageFormat.Jpeg)
        Finally
            bmp.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Renders the DP table into a bitmap of the panel's virtual size and saves it to nf as a JPEG.
    ''' </summary>
    Private Sub SalvaDisegnoDp(ByVal nf As String)

        Dim bmp As Bitmap
        Dim gr As Graphics

        ' The bitmap is 850 pixels wide for DP, from the width that Load chose.
        bmp = New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        gr = Graphics.FromImage(bmp)

        ' Clears to white before drawing, for the same reason as the other two exports.
        gr.Clear(Color.White)

        ' The full table is drawn from the bitmap's origin, whatever the panel's scroll state.
        Call Me.DisegnaDpUtente(gr, New System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height))
        gr.Dispose()
        ' The Try/Finally releases the bitmap whether or not Save succeeds.
        Try
            bmp.Save(nf, ImageFormat.Jpeg)
        Finally
            bmp.Dispose()
        End Try

    End Sub
#End Region

#Region "Proprieta Pagina e Stampa"

    ''' <summary>
    ''' Draws the table for the current test into the page's margin rectangle, so the row height
    ''' comes from the margin height: ri becomes Int((MarginBounds.Height - 230) / gs_numris).
    ''' HasMorePages stays at its default of False, so the table always prints on a single page
    ''' however many points it has.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                                                                                       Handles PrintDocument1.PrintPage

        Dim g As Graphics = e.Graphics
        ' MarginBounds is in the printer graphics' default units of hundredths of an inch, so 11
        ' inch paper with one-inch margins gives a height of 900, and 10 points get rows of
        ' Int(670 / 10) = 67.
        Dim rs As Rectangle = e.MarginBounds

        ' Same dispatch order as the panel; an unknown test type prints a blank page.
        If gs_punpro = TipoProva.spt Then
            Call DisegnaSptUtente(e.Graphics, rs)

        ElseIf gs_punpro = TipoProva.cpt Then
            Call DisegnaCptUtente(e.Graphics, rs)

        ElseIf gs_punpro = TipoProva.dp Then
            Call DisegnaDpUtente(e.Graphics, rs)
        End If


    End Sub

#End Region

End Class

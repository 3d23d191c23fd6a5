' Draws a summary table of elastic modulus results for an SPT or DP test into the rectangle rf on
' the given Graphics. It reads only shared module state: the result count gs_numris, depths
' gs_risz, per-correlation result arrays, enable flags and the test type gs_punpro. The layout is
' a gradient title band, a header row of twelve columns, and one body row per result depth. A
' correlation column whose flag is off is drawn as a single box handed to
' DisegnaGraficoNonDisponibile. The last column merges consecutive rows of the same layer into one
' cell showing that layer's average. The method creates and disposes its own brushes, pens, fonts
' and string format, while the caller keeps ownership of g.
Imports IS_MideVanBase.OCDB_DB.CsDataBase
Imports IS_MideVanBase.OcStandardFunction
Imports IS_Geotecnica.ModuloGeotecnica
Imports DalreZa.ModuleElaborazione
Imports DalreZa.ModuleSPT
Imports DalreZa.ModuleDP
Imports DalreZa.ModuloNC
Imports IS_Esterni.ModuleModel
Imports DalreZa.ModuleScript
Partial Public Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders the whole table in one pass. The header geometry is computed first because every
    ''' body cell is positioned relative to the header cells.
    ''' </summary>
    Private Sub DisegnaE(ByVal g As System.Drawing.Graphics, ByVal rf As Rectangle)
        Dim fb, fnb As System.Drawing.Brush
        Dim ass As Integer
        Dim j, k, dz As Integer
        ' With no results there is no margin and the title takes a third of the height. Otherwise
        ' the title and header rows are 100 px each, the margin k is 10, and the remaining height
        ' is split into equal row heights dz.
        If gs_numris <= 0 Then
            ass = rf.Height / 3
            k = 0
            dz = 0
        Else
            ass = 100
            k = ass / 10
            ' The subtraction covers the title band, the header row and three k-gaps: above the
            ' title, between title and header, and below the body. For example, a height of 830
            ' with 12 results gives (830 - 200 - 30) / 12 = 50 px per row. A large result count on
            ' a short rectangle can make dz zero or negative.
            dz = Math.Floor((CDbl(rf.Height) - 2 * ass - 3 * k) / gs_numris)
        End If
        fnb = New SolidBrush(Color.DarkBlue)
        Dim p As New System.Drawing.Pen(Color.DarkBlue)

        ' The title band is inset by k on the left, right and top, and its width sets the width of
        ' every column below it.
        Dim Rapcont As Rectangle = New Rectangle(rf.X + k, rf.Y + k, rf.Width - 2 * k, ass)
        Dim rQuote, rNspt, rStroud, rBurbur, rJamiol, rTornag, rSchmer, rDapoll, rScmenz, rWebb, rMedio, rMediaStr As Rectangle
        ' Each r rectangle is a header cell, and its matching c rectangle is the body column
        ' directly below it, reaching down to k above rf.Bottom.
        Dim cQuote, cNspt, cStroud, cBurbur, cJamiol, cTornag, cSchmer, cDapoll, cScmenz, cWebb, cMedio, cMediaStr As Rectangle
        ' The Quote column takes 1/13 of the width, and the ten following columns share the rest
        ' in elevenths. The last column runs to Rapcont.Right, so any rounding slack ends up
        ' there. For example, a width of 1300 gives Quote 100, ten columns of 109 each and a last
        ' column of 110.
        rQuote = New Rectangle(Rapcont.X, Rapcont.Bottom + k, Rapcont.Width / 13, ass)
        rNspt = New Rectangle(rQuote.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rStroud = New Rectangle(rNspt.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rBurbur = New Rectangle(rStroud.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rJamiol = New Rectangle(rBurbur.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rTornag = New Rectangle(rJamiol.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rSchmer = New Rectangle(rTornag.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rDapoll = New Rectangle(rSchmer.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rScmenz = New Rectangle(rDapoll.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rWebb = New Rectangle(rScmenz.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rMedio = New Rectangle(rWebb.Right, rQuote.Top, (Rapcont.Width - rQuote.Width) / 11, rQuote.Height)
        rMediaStr = New Rectangle(rMedio.Right, rQuote.Top, (Rapcont.Right - rMedio.Right), rQuote.Height)
        'Quote
        cQuote = New Rectangle(rQuote.X, rQuote.Bottom, rQuote.Width, rf.Bottom - k - rQuote.Bottom)
        'Nspt
        cNspt = New Rectangle(rNspt.X, rNspt.Bottom, rNspt.Width, rf.Bottom - k - rNspt.Bottom)
        'Stroud
        cStroud = New Rectangle(rStroud.X, rStroud.Bottom, rStroud.Width, rf.Bottom - k - rStroud.Bottom)
        'Burbur
        cBurbur = New Rectangle(rBurbur.X, rBurbur.Bottom, rBurbur.Width, rf.Bottom - k - rBurbur.Bottom)
        'Jamiolkowski
        cJamiol = New Rectangle(rJamiol.X, rJamiol.Bottom, rJamiol.Width, rf.Bottom - k - rJamiol.Bottom)
        'Tornaghi
        cTornag = New Rectangle(rTornag.X, rTornag.Bottom, rTornag.Width, rf.Bottom - k - rTornag.Bottom)
        'Schmer
        cSchmer = New Rectangle(rSchmer.X, rSchmer.Bottom, rSchmer.Width, rf.Bottom - k - rSchmer.Bottom)
        'Dapoll
        cDapoll = New Rectangle(rDapoll.X, rDapoll.Bottom, rDapoll.Width, rf.Bottom - k - rDapoll.Bottom)
        'Schultze
        cScmenz = New Rectangle(rScmenz.X, rScmenz.Bottom, rScmenz.Width, rf.Bottom - k - rScmenz.Bottom)
        'Webb
        cWebb = New Rectangle(rWebb.X, rWebb.Bottom, rWebb.Width, rf.Bottom - k - rWebb.Bottom)
        cMedio = New Rectangle(rMedio.X, rMedio.Bottom, rMedio.Width, rf.Bottom - k - rMedio.Bottom)
        ' The body columns all share the same top and bottom, so row j sits at Top + j * dz in
        ' every column.
        cMediaStr = New Rectangle(rMediaStr.X, rMediaStr.Bottom, rMediaStr.Width, rf.Bottom - k - rMediaStr.Bottom)

        ' One StringFormat is reused for all text. Its alignment is reset before each group
        ' because the demo mark changes it.
        Dim fr As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.LineLimit)
        Dim pn As New Pen(Color.Black, 1)

        ' Fills only the title band with a diagonal blue-to-white gradient. The brush is disposed
        ' immediately because fb is reassigned to other brushes later.
        fb = New System.Drawing.Drawing2D.LinearGradientBrush(Rapcont, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(fb, Rapcont)
        fb.Dispose()

        ' The title font height is a quarter of the band height, in pixels, so the text scales
        ' with the header size.
        Dim fn As New System.Drawing.Font("Times new roman", CSng(Rapcont.Height / 4), FontStyle.Regular, GraphicsUnit.Pixel)

        fr.Alignment = StringAlignment.Center
        fr.LineAlignment = StringAlignment.Center
        Dim rf1 As RectangleF = New RectangleF(Rapcont.X, Rapcont.Y, Rapcont.Width, Rapcont.Height)
        ' A title is written only for the spt and dp test types. Any other value leaves the band
        ' empty.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Modulo Elastico per la prova S.P.T. " & umis_tens_scritta, fn, fnb, rf1, fr)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Modulo Elastico per la prova D.P. " & umis_tens_scritta, fn, fnb, rf1, fr)
        End If
        fn.Dispose()

        g.DrawRectangle(pn, Rapcont)
        ' The header and demo-mark font is smaller, at band height / 6.5, and is kept until the
        ' body starts.
        fn = New System.Drawing.Font("Times new roman", CSng(Rapcont.Height / 6.5), FontStyle.Regular, GraphicsUnit.Pixel)

        pn.Dispose()
        pn = New Pen(Color.Black, 1)
        ' The demo mark is bottom-aligned inside the title band so that it sits under the centred
        ' title.
        If g_dp.DemoAttiva Then
            fr.Alignment = StringAlignment.Center
            fr.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fn, Brushes.Red, rf1, fr)
        End If

        ' Re-centres the text because the demo branch may have left LineAlignment set to Far.
        fr.Alignment = StringAlignment.Center
        fr.LineAlignment = StringAlignment.Center
        rf1 = New RectangleF(rQuote.X, rQuote.Y, rQuote.Width, rQuote.Height)
        g.DrawString("Quote", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rQuote)

        rf1 = New RectangleF(rNspt.X, rNspt.Y, rNspt.Width, rNspt.Height)
        ' The count column is labelled according to the test type, mirroring the title choice.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Nspt", fn, fnb, rf1, fr)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Ndp", fn, fnb, rf1, fr)
        End If
        g.DrawRectangle(pn, rNspt)
        rf1 = New RectangleF(rStroud.X, rStroud.Y, rStroud.Width, rStroud.Height)
        g.DrawString("Stroud", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rStroud)
        rf1 = New RectangleF(rBurbur.X, rBurbur.Y, rBurbur.Width, rBurbur.Height)
        g.DrawString("Burland & Burbidge", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rBurbur)
        rf1 = New RectangleF(rJamiol.X, rJamiol.Y, rJamiol.Width, rJamiol.Height)
        g.DrawString("Jamiolkowski", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rJamiol)
        rf1 = New RectangleF(rTornag.X, rTornag.Y, rTornag.Width, rTornag.Height)
        g.DrawString("Tornaghi", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rTornag)
        'Schmertmann
        rf1 = New RectangleF(rSchmer.X, rSchmer.Y, rSchmer.Width, rSchmer.Height)
        g.DrawString("Schmertmann", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rSchmer)
        rf1 = New RectangleF(rDapoll.X, rDapoll.Y, rDapoll.Width, rDapoll.Height)
        g.DrawString("D'Apollonia", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rDapoll)
        rf1 = New RectangleF(rScmenz.X, rScmenz.Y, rScmenz.Width, rScmenz.Height)
        g.DrawString("Schultze & Menzebach", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rScmenz)
        rf1 = New RectangleF(rWebb.X, rWebb.Y, rWebb.Width, rWebb.Height)
        g.DrawString("Webb", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rWebb)
        rf1 = New RectangleF(rMedio.X, rMedio.Y, rMedio.Width, rMedio.Height)
        g.DrawString("Media", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rMedio)
        rf1 = New RectangleF(rMediaStr.X, rMediaStr.Y, rMediaStr.Width, rMediaStr.Height)
        g.DrawString("Media strato", fn, fnb, rf1, fr)
        g.DrawRectangle(pn, rMediaStr)

        ' With no results, a red message box 200 px high and as wide as the title is drawn below
        ' the headers. Every GDI object created so far is disposed before the early return,
        ' because the cleanup at the end is never reached.
        If gs_numris <= 0 Then
            rf1 = New RectangleF(rQuote.X, rQuote.Bottom, Rapcont.Width, 200)
            g.DrawString("Calcoli non eseguiti", fn, Brushes.Red, rf1, fr)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
            fnb.Dispose()
            p.Dispose()
            pn.Dispose()
            fn.Dispose()
            fr.Dispose()
            Exit Sub
        End If


        ' The header font is replaced by a fixed 15 px font for the body, independent of dz.
        fn.Dispose()

        fn = New System.Drawing.Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137, 172, 228))
        fr.Alignment = StringAlignment.Center
        fr.LineAlignment = StringAlignment.Center
        Dim ndp As Integer
        ' Depth column, shown with two decimals. Because j Mod 2 is used as a Boolean, odd rows
        ' are non-zero and get the shaded background, giving alternating stripes.
        For j = 0 To gs_numris - 1
            rf1 = New RectangleF(cQuote.Left, cQuote.Top + j * dz, cQuote.Width, dz)
            If j Mod 2 Then g.FillRectangle(fb, rf1)
            g.DrawString(String.Format("{0:N2}", gs_risz(j)), fn, fnb, rf1, fr)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
        Next

        ' spt holds the per-row count shown in the second column, and its upper bound is
        ' gs_numris.
        Dim spt(gs_numris) As Double
        fb.Dispose()
        fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For j = 0 To gs_numris - 1
            rf1 = New RectangleF(cNspt.Left, cNspt.Top + j * dz, cNspt.Width, dz)
            If j Mod 2 Then g.FillRectangle(fb, rf1)
            ' For SPT, the count at the depth is multiplied by the total correction factor. Every
            ' non-SPT type takes the DP path, and the value shown is whatever spt(j) holds after
            ' CalcNdpQuota.
            If gs_punpro = TipoProva.spt Then
                spt(j) = CalcNSptQuota(gs_risz(j)) * CorrezioneSptTotale(gs_risz(j))
            Else
                CalcNdpQuota(gs_risz(j), spt(j), ndp)
            End If
            g.DrawString(String.Format("{0:N1}", spt(j)), fn, fnb, rf1, fr)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
        Next

        ' Stroud results are stored as a minimum and maximum per row. When the two differ the cell
        ' shows a range such as "12 ÷ 18", otherwise a single value.
        If gs_spt_e_stroud Then
            fb.Dispose()
            fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137 + 90, 172 + 66, 228 + 27))
            For j = 0 To gs_numris - 1
                rf1 = New RectangleF(cStroud.Left, cStroud.Top + j * dz, cStroud.Width, dz)
                If j Mod 2 Then g.FillRectangle(fb, rf1)
                If gs_risspt_emin_stroud(j) <> gs_risspt_emax_stroud(j) Then
                    g.DrawString(String.Format("{0:N0} ÷ {1:N0}", gs_risspt_emin_stroud(j), gs_risspt_emax_stroud(j)), fn, fnb, rf1, fr)
                Else
                    g.DrawString(String.Format("{0:N0}", gs_risspt_emin_stroud(j)), fn, fnb, rf1, fr)
                End If
                g.DrawRectangle(pn, Rectangle.Round(rf1))
            Next
        Else
            ' When the correlation is disabled, the whole body column becomes one box dz *
            ' gs_numris tall instead of individual cells.
            rf1 = New RectangleF(cStroud.Left, cStroud.Top, cStroud.Width, dz * gs_numris)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rf1), g)
        End If

        ' Burland & Burbidge follows the same min/max range rule as Stroud.
        If gs_spt_e_burbur Then
            fb.Dispose()
            fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137 + 90, 172 + 66, 228 + 27))
            For j = 0 To gs_numris - 1
                rf1 = New RectangleF(cBurbur.Left, cBurbur.Top + j * dz, cBurbur.Width, dz)
                If j Mod 2 Then g.FillRectangle(fb, rf1)
                If gs_risspt_emin_burbur(j) <> gs_risspt_emax_burbur(j) Then
                    g.DrawString(String.Format("{0:N0} ÷ {1:N0}", gs_risspt_emin_burbur(j), gs_risspt_emax_burbur(j)), fn, fnb, rf1, fr)
                Else
                    g.DrawString(String.Format("{0:N0}", gs_risspt_emin_burbur(j)), fn, fnb, rf1, fr)
                End If
                g.DrawRectangle(pn, Rectangle.Round(rf1))
            Next
        Else
            rf1 = New RectangleF(cBurbur.Left, cBurbur.Top, cBurbur.Width, dz * gs_numris)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rf1), g)
        End If

        ' From here on each correlation has one value per row, shown without decimals, and the
        ' same enabled/disabled switch applies.
        If gs_spt_e_jamiol Then
            fb.Dispose()
            fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137 + 90, 172 + 66, 228 + 27))
            For j = 0 To gs_numris - 1
                rf1 = New RectangleF(cJamiol.Left, cJamiol.Top + j * dz, cJamiol.Width, dz)
                If j Mod 2 Then g.FillRectangle(fb, rf1)
                g.DrawString(String.Format("{0:N0}", gs_risspt_e_jamiol(j)), fn, fnb, rf1, fr)
                g.DrawRectangle(pn, Rectangle.Round(rf1))
            Next
        Else
            rf1 = New RectangleF(cJamiol.Left, cJamiol.Top, cJamiol.Width, dz * gs_numris)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rf1), g)
        End If

        If gs_spt_e_tornag Then
            fb.Dispose()
            fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137 + 90, 172 + 66, 228 + 27))
            For j = 0 To gs_numris - 1
                rf1 = New RectangleF(cTornag.Left, cTornag.Top + j * dz, cTornag.Width, dz)
                If j Mod 2 Then g.FillRectangle(fb, rf1)
                g.DrawString(String.Format("{0:N0}", gs_risspt_e_tornag(j)), fn, fnb, rf1, fr)
                g.DrawRectangle(pn, Rectangle.Round(rf1))
            Next
        Else
            rf1 = New RectangleF(cTornag.Left, cTornag.Top, cTornag.Width, dz * gs_numris)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rf1), g)
        End If

        If gs_spt_e_schmer Then
            fb.Dispose()
            fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137 + 90, 172 + 66, 228 + 27))
            For j = 0 To gs_numris - 1
                rf1 = New RectangleF(cSchmer.Left, cSchmer.Top + j * dz, cSchmer.Width, dz)
                If j Mod 2 Then g.FillRectangle(fb, rf1)
                g.DrawString(String.Format("{0:N0}", gs_risspt_e_schmer(j)), fn, fnb, rf1, fr)
                g.DrawRectangle(pn, Rectangle.Round(rf1))
            Next
        Else
            rf1 = New RectangleF(cSchmer.Left, cSchmer.Top, cSchmer.Width, dz * gs_numris)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rf1), g)
        End If

        If gs_spt_e_dapoll Then
            fb.Dispose()
            fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137 + 90, 172 + 66, 228 + 27))
            For j = 0 To gs_numris - 1
                rf1 = New RectangleF(cDapoll.Left, cDapoll.Top + j * dz, cDapoll.Width, dz)
                If j Mod 2 Then g.FillRectangle(fb, rf1)
                g.DrawString(String.Format("{0:N0}", gs_risspt_e_dapoll(j)), fn, fnb, rf1, fr)
                g.DrawRectangle(pn, Rectangle.Round(rf1))
            Next
        Else
            rf1 = New RectangleF(cDapoll.Left, cDapoll.Top, cDapoll.Width, dz * gs_numris)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rf1), g)
        End If

        If gs_spt_e_scmenz Then
            fb.Dispose()
            fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137 + 90, 172 + 66, 228 + 27))
            For j = 0 To gs_numris - 1
                rf1 = New RectangleF(cScmenz.Left, cScmenz.Top + j * dz, cScmenz.Width, dz)
                If j Mod 2 Then g.FillRectangle(fb, rf1)
                g.DrawString(String.Format("{0:N0}", gs_risspt_e_scmenz(j)), fn, fnb, rf1, fr)
                g.DrawRectangle(pn, Rectangle.Round(rf1))
            Next
        Else
            rf1 = New RectangleF(cScmenz.Left, cScmenz.Top, cScmenz.Width, dz * gs_numris)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rf1), g)
        End If

        If gs_spt_e_webb Then
            fb.Dispose()
            fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137 + 90, 172 + 66, 228 + 27))
            For j = 0 To gs_numris - 1
                rf1 = New RectangleF(cWebb.Left, cWebb.Top + j * dz, cWebb.Width, dz)
                If j Mod 2 Then g.FillRectangle(fb, rf1)
                g.DrawString(String.Format("{0:N0}", gs_risspt_e_webb(j)), fn, fnb, rf1, fr)
                g.DrawRectangle(pn, Rectangle.Round(rf1))
            Next
        Else
            rf1 = New RectangleF(cWebb.Left, cWebb.Top, cWebb.Width, dz * gs_numris)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rf1), g)
        End If

        ' The mean column has no enable flag and is always drawn from gs_risspt_e_medio.
        fb.Dispose()
        fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 137 + 90, 172 + 66, 228 + 27))
        For j = 0 To gs_numris - 1
            rf1 = New RectangleF(cMedio.Left, cMedio.Top + j * dz, cMedio.Width, dz)
            If j Mod 2 Then g.FillRectangle(fb, rf1)
            g.DrawString(String.Format("{0:N0}", gs_risspt_e_medio(j)), fn, fnb, rf1, fr)
            g.DrawRectangle(pn, Rectangle.Round(rf1))
        Next

        ' The per-layer arrays are indexed by the layer number returned by StratoQuota, so that
        ' number must lie in 0..gs_nrostr. medst sums the positive means, nvloccolbis counts them,
        ' and dst counts the rows in each layer.
        Dim nvloccolbis(gs_nrostr), dst(gs_nrostr) As Integer
        Dim v(gs_numris), medst(gs_nrostr) As Double
        Dim ikbis, kbis As Integer


        ' Clears the per-layer accumulators and starts the row cursor kbis at zero.
        For j = 0 To gs_nrostr - 1
            medst(j) = 0
            nvloccolbis(j) = 0
            If j <= UBound(spt) Then spt(j) = 0
            kbis = 0
        Next
        fb.Dispose()
        fb = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 220, 210))
        ' Each run of consecutive rows with the same layer number is flushed as one merged cell.
        ' For example, layers [0,0,1,1,1] first give one cell for layer 0 at row 0, two rows tall.
        ' Row 4 then gives one cell for layer 1 starting at row 5 - 3 = 2, three rows tall.
        For j = 0 To gs_numris - 1
            v(j) = StratoQuota(gs_risz(j))
            ' Row 0 is booked to the layer StratoQuota returns for it.
            If j = 0 Then
                ikbis = CInt(v(j))
                If gs_risspt_e_medio(j) > 0 Then
                    medst(ikbis) = medst(ikbis) + gs_risspt_e_medio(j)
                    nvloccolbis(ikbis) = nvloccolbis(ikbis) + 1
                End If
                dst(ikbis) = dst(ikbis) + 1
            Else
                ' A change of layer closes the previous run. kbis advances by that run's row
                ' count, and the cell starts dst rows above the new kbis.
                If v(j) <> ikbis Then
                    kbis = kbis + dst(ikbis)
                    rf1 = New RectangleF(cMediaStr.Left, cMediaStr.Top + (kbis - dst(ikbis)) * dz, cMediaStr.Width, dz * dst(ikbis))

                    ' Shading follows the parity of the layer number rather than the row, so
                    ' adjacent layers alternate.
                    If ikbis Mod 2 Then g.FillRectangle(fb, rf1)
                    ' Only means greater than zero enter the average. A layer with none prints 0,
                    ' which also keeps the division from running with a zero count.
                    If medst(ikbis) <> 0 Then
                        g.DrawString(String.Format("{0:N0}", medst(ikbis) / nvloccolbis(ikbis)), fn, fnb, rf1, fr)
                    Else
                        g.DrawString(0, fn, fnb, rf1, fr)
                    End If
                    g.DrawRectangle(pn, Rectangle.Round(rf1))
                    ikbis = CInt(v(j))
                End If
                ' The current row is added to the open run. Rows with a non-positive mean still
                ' count toward the cell height through dst but not toward the average.
                If gs_risspt_e_medio(j) > 0 Then
                    medst(ikbis) = medst(ikbis) + gs_risspt_e_medio(j)
                    nvloccolbis(ikbis) = nvloccolbis(ikbis) + 1
                End If
                dst(ikbis) = dst(ikbis) + 1
            End If
            ' The last row has no following layer change to close its run, so its cell is flushed
            ' here. This also covers the case of a single result.
            If j = gs_numris - 1 Then
                kbis = kbis + dst(ikbis)
                rf1 = New RectangleF(cMediaStr.Left, cMediaStr.Top + (kbis - dst(ikbis)) * dz, cMediaStr.Width, dz * dst(ikbis))
                If ikbis Mod 2 Then g.FillRectangle(fb, rf1)
                If medst(ikbis) <> 0 Then
                    g.DrawString(String.Format("{0:N0}", medst(ikbis) / nvloccolbis(ikbis)), fn, fnb, rf1, fr)
                Else
                    g.DrawString(0, fn, fnb, rf1, fr)
                End If
                g.DrawRectangle(pn, Rectangle.Round(rf1))
            End If
        Next

        ' Releases every GDI object still held. Each one is created in this method, and g is left
        ' for the caller.
        fb.Dispose()
        fnb.Dispose()
        p.Dispose()
        pn.Dispose()
        fn.Dispose()
        fr.Dispose()
    End Sub
End Class

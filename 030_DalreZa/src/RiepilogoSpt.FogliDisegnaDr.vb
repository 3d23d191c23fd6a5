' Draws the relative-density summary table and sizes the scrollable drawing panels of a results
' form. Load sizes each panel from the shared result count gs_numris. Each Paint handler passes
' the panel's full virtual rectangle, offset by the scroll position, to a drawing routine.
' DisegnaDr lays out a title band, a header row and one body column per quantity, then fills rows
' from shared arrays: depths, a blow count computed per depth, six correlation columns each
' governed by a boolean flag, the per-row mean, and a per-layer mean whose cells span each run of
' rows in one layer. Labels switch between the two test types by gs_punpro, and every value drawn
' comes from global state that must be filled before the panel paints.
Option Explicit On
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Public Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

#End Region


    ''' <summary>
    ''' Sets the caption from the test type; any other gs_punpro value leaves it unchanged. Each
    ''' panel gets a virtual height of 300 pixels plus 30 per result, so 10 results give 600 pixels.
    ''' The drawing routines lay out against AutoScrollMinSize, so these sizes also fix the size of
    ''' each drawn table, not only the scroll range.
    ''' </summary>
    Private Sub RiepilogoSpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If gs_punpro = TipoProva.spt Then Text = "Riepilogo risultati prova S.P.T."
        If gs_punpro = TipoProva.dp Then Text = "Riepilogo risultati prova D.P."

        fogliodr.AutoScrollMinSize = New System.Drawing.Size(900, (300 + (30 * gs_numris)))
        fogliofi.AutoScrollMinSize = New System.Drawing.Size(1250, (300 + (30 * gs_numris)))
        foglioe.AutoScrollMinSize = New System.Drawing.Size(1150, (300 + (30 * gs_numris)))
        foglioeu.AutoScrollMinSize = New System.Drawing.Size(450, (300 + (30 * gs_numris)))
        fogliog.AutoScrollMinSize = New System.Drawing.Size(650, (300 + (30 * gs_numris)))
        fogliocu.AutoScrollMinSize = New System.Drawing.Size(700, (300 + (30 * gs_numris)))
        fogliom.AutoScrollMinSize = New System.Drawing.Size(650, (300 + (30 * gs_numris)))
        foglioliq.AutoScrollMinSize = New System.Drawing.Size(750, (300 + (30 * gs_numris)))
        fogliovs.AutoScrollMinSize = New System.Drawing.Size(620, (300 + (30 * gs_numris)))
        foglioaddens.AutoScrollMinSize = New System.Drawing.Size(400, (300 + (30 * gs_numris)))

    End Sub

    ''' <summary>
    ''' AutoScrollPosition is zero or negative, so content drawn from it moves up and left as the
    ''' panel scrolls. The size is the virtual size set in Load rather than the visible client area,
    ''' so the whole table is laid out on every paint. Any gs_punpro value other than the two tested
    ''' here leaves the panel blank.
    ''' </summary>
    Private Sub fogliodr_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliodr.Paint
        Dim r As New Rectangle(Me.fogliodr.AutoScrollPosition, fogliodr.AutoScrollMinSize)
        If gs_punpro = TipoProva.spt Then
            DisegnaDr(e.Graphics, r)
        ElseIf gs_punpro = TipoProva.dp Then
            DisegnaDrDp(e.Graphics, r)
        End If
    End Sub
    Private Sub fogliodr_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fogliodr.Resize
        Invalidate()
    End Sub


    ''' <summary>
    ''' The remaining panels follow the same pattern with their own routines, and only the
    ''' relative-density panel branches on the test type.
    ''' </summary>
    Private Sub fogliofi_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliofi.Paint
        Dim r As New Rectangle(Me.fogliofi.AutoScrollPosition, fogliofi.AutoScrollMinSize)
        DisegnaFi(e.Graphics, r)
    End Sub
    Private Sub fogliofi_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fogliofi.Resize
        Invalidate()
    End Sub


    Private Sub foglioe_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglioe.Paint
        Dim r As New Rectangle(Me.foglioe.AutoScrollPosition, foglioe.AutoScrollMinSize)
        DisegnaE(e.Graphics, r)
    End Sub
    Private Sub foglioe_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles foglioe.Resize
        Invalidate()
    End Sub


    Private Sub foglioeu_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglioeu.Paint
        Dim r As New Rectangle(Me.foglioeu.AutoScrollPosition, foglioeu.AutoScrollMinSize)
        DisegnaEu(e.Graphics, r)
    End Sub
    Private Sub foglioeu_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles foglioeu.Resize
        Invalidate()
    End Sub


    Private Sub fogliog_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliog.Paint
        Dim r As New Rectangle(Me.fogliog.AutoScrollPosition, fogliog.AutoScrollMinSize)
        DisegnaG(e.Graphics, r)
    End Sub
    Private Sub fogliog_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fogliog.Resize
        Invalidate()
    End Sub


    Private Sub fogliocu_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliocu.Paint
        Dim r As New Rectangle(Me.fogliocu.AutoScrollPosition, fogliocu.AutoScrollMinSize)
        DisegnaCu(e.Graphics, r)
    End Sub
    Private Sub fogliocu_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fogliocu.Resize
        Invalidate()
    End Sub


    Private Sub fogliom_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliom.Paint
        Dim r As New Rectangle(Me.fogliom.AutoScrollPosition, fogliom.AutoScrollMinSize)
        DisegnaM(e.Graphics, r)
    End Sub
    Private Sub fogliom_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fogliom.Resize
        Invalidate()
    End Sub


    Private Sub foglioliq_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglioliq.Paint
        Dim r As New Rectangle(Me.foglioliq.AutoScrollPosition, foglioliq.AutoScrollMinSize)
        DisegnaLiq(e.Graphics, r)
    End Sub
    Private Sub foglioliq_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles foglioliq.Resize
        Invalidate()
    End Sub


    Private Sub fogliovs_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliovs.Paint
        Dim r As New Rectangle(Me.fogliovs.AutoScrollPosition, fogliovs.AutoScrollMinSize)
        DisegnaVs2(e.Graphics, r)
    End Sub
    Private Sub fogliovs_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fogliovs.Resize
        Invalidate()
    End Sub


    Private Sub foglioaddens_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglioaddens.Paint
        Dim r As New Rectangle(Me.foglioaddens.AutoScrollPosition, foglioaddens.AutoScrollMinSize)
        DisegnaAddens(e.Graphics, r)
    End Sub
    Private Sub foglioaddens_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles foglioaddens.Resize
        Invalidate()
    End Sub


    ''' <summary>
    ''' All coordinates derive from rf, so the table follows its origin when scrolled, and rf's
    ''' height fixes the row height. Each result array read below must hold at least gs_numris
    ''' entries. Brushes, pens, fonts and the StringFormat are created here and disposed before
    ''' either exit.
    ''' </summary>
    Private Sub DisegnaDr(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim bg As Brush
        Dim hbr As Brush
        Dim hpen As New Pen(Color.DarkBlue)
        Dim hfont As Font
        Dim hpenstr As Pen
        Dim sf As StringFormat
        Dim rs As RectangleF
        Dim rtitolo As Rectangle
        Dim rretit As RectangleF
        Dim rstr As Rectangle
        Dim rnom As Rectangle
        Dim rscmeze As Rectangle
        Dim rmeyerh As Rectangle
        Dim rgibhol As Rectangle
        Dim rskem As Rectangle
        Dim rcubish As Rectangle
        Dim rbazara As Rectangle
        Dim rmed As Rectangle
        Dim rmedst As Rectangle
        Dim rgquote, rgnspt, rgskem, rggibhol, rgmeyerh, rgbazara, rgcubish, rgscmeze, rgmed, rgmedst As Rectangle

        Dim rh As Integer
        Dim hst As Integer
        Dim i As Integer
        Dim c() As Integer
        Dim c1() As Integer
        Dim ss1 As Integer
        Dim str() As Double
        Dim pp() As Double
        Dim nomedia() As Double
        Dim istr, fok As Integer
        Dim gap As Integer

        ' With no results, hst becomes a third of the height and rh is zero, and the method later
        ' writes a message and returns before any row loop. Otherwise the title and header bands
        ' are 100 pixels each with 10-pixel gaps, and Floor shares the rest among the rows.
        ' Example: 10 results give a 600-pixel panel, so rh = Floor((600 - 200 - 30) / 10) = 37,
        ' and each body column, running from the header bottom to 10 pixels above rf.Bottom, is
        ' 370 pixels tall: exactly ten rows.
        If gs_numris <= 0 Then
            hst = CInt(rf.Height / 3)
            gap = 0
            rh = 0
        Else
            hst = 100
            gap = CInt(hst / 10)
            rh = CInt(Math.Floor((rf.Height - (2 * hst) - (3 * gap)) / gs_numris))
        End If

        hbr = New SolidBrush(Color.DarkBlue)


        rtitolo = New Rectangle(rf.X + gap, rf.Y + gap, rf.Width - 2 * gap, hst)
        ' The depth column takes one eleventh of the title width. With the 900-pixel panel,
        ' rtitolo is 880 wide and this column is 80.
        rstr = New Rectangle(rtitolo.X, rtitolo.Bottom + gap, CInt(rtitolo.Width / 11), hst)

        ' The next eight columns each take a ninth of the remaining width, rounded by CInt: 800 /
        ' 9 is about 88.9, so each is 89 pixels wide.
        rnom = New Rectangle(rstr.Right, rstr.Top, CInt((rtitolo.Width - rstr.Width) / 9), rstr.Height)
        ' Each body column below is built from the header with the same label, so move these
        ' pairings together when reordering.
        rskem = New Rectangle(rnom.Right, rstr.Top, CInt((rtitolo.Width - rstr.Width) / 9), rstr.Height)
        rgibhol = New Rectangle(rskem.Right, rstr.Top, CInt((rtitolo.Width - rstr.Width) / 9), rstr.Height)
        rmeyerh = New Rectangle(rgibhol.Right, rstr.Top, CInt((rtitolo.Width - rstr.Width) / 9), rstr.Height)
        rbazara = New Rectangle(rmeyerh.Right, rstr.Top, CInt((rtitolo.Width - rstr.Width) / 9), rstr.Height)
        rcubish = New Rectangle(rbazara.Right, rstr.Top, CInt((rtitolo.Width - rstr.Width) / 9), rstr.Height)
        rscmeze = New Rectangle(rcubish.Right, rstr.Top, CInt((rtitolo.Width - rstr.Width) / 9), rstr.Height)
        rmed = New Rectangle(rscmeze.Right, rstr.Top, CInt((rtitolo.Width - rstr.Width) / 9), rstr.Height)
        ' The last column runs to the title's right edge, so it absorbs the rounding slack. In the
        ' example it is 880 - 80 - 8 * 89 = 88 pixels wide, keeping the table flush with the
        ' title.
        rmedst = New Rectangle(rmed.Right, rstr.Top, rtitolo.Right - rmed.Right, rstr.Height)

        ' Each body column starts at its header's bottom edge and stops a gap above rf.Bottom.
        ' Rows are placed inside it at i * rh, so pixels left over by Floor stay blank at the
        ' bottom.
        rgquote = New Rectangle(rstr.X, rstr.Bottom, rstr.Width, rf.Bottom - gap - rstr.Bottom)
        rgnspt = New Rectangle(rnom.X, rnom.Bottom, rnom.Width, rf.Bottom - gap - rnom.Bottom)
        rgskem = New Rectangle(rskem.X, rskem.Bottom, rskem.Width, rf.Bottom - gap - rskem.Bottom)
        rggibhol = New Rectangle(rgibhol.X, rgibhol.Bottom, rgibhol.Width, rf.Bottom - gap - rgibhol.Bottom)
        rgmeyerh = New Rectangle(rmeyerh.X, rmeyerh.Bottom, rmeyerh.Width, rf.Bottom - gap - rmeyerh.Bottom)
        rgbazara = New Rectangle(rbazara.X, rbazara.Bottom, rbazara.Width, rf.Bottom - gap - rbazara.Bottom)
        rgcubish = New Rectangle(rcubish.X, rcubish.Bottom, rcubish.Width, rf.Bottom - gap - rcubish.Bottom)
        rgscmeze = New Rectangle(rscmeze.X, rscmeze.Bottom, rscmeze.Width, rf.Bottom - gap - rscmeze.Bottom)
        rgmed = New Rectangle(rmed.X, rmed.Bottom, rmed.Width, rf.Bottom - gap - rmed.Bottom)
        rgmedst = New Rectangle(rmedst.X, rmedst.Bottom, rmedst.Width, rf.Bottom - gap - rmedst.Bottom)

        ' One StringFormat serves the whole table, so its alignment is set again before each group
        ' of strings. The demo notice changes LineAlignment to Far.
        sf = New StringFormat(StringFormatFlags.LineLimit)


        hpenstr = New Pen(Color.Black, 1)

        '***********************DISEGNO DEL TITOLO************************
        bg = New LinearGradientBrush(rtitolo, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(bg, rtitolo)
        bg.Dispose()

        ' Font sizes scale with the band height: with hst = 100 the title font is 25 pixels and
        ' the header font about 15.4. The body rows use a fixed 15 pixels whatever rh is.
        hfont = New Font("Times new roman", rtitolo.Height / 4, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rs = New RectangleF(rtitolo.X, rtitolo.Y, rtitolo.Width, rtitolo.Height)


        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Densità Relativa per la prova S.P.T. [%]", hfont, hbr, rs, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Densità Relativa per la prova D.P. [%]", hfont, hbr, rs, sf)
        End If

        hfont.Dispose()

        g.DrawRectangle(hpenstr, rtitolo)


        hfont = New Font("Times new roman", rtitolo.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        hpenstr.Dispose()
        hpenstr = New Pen(Color.Black, 1)

        'Se DEMO
        If g_dp.DemoAttiva Then
            ' rs is still the title rectangle, so Far line alignment places the red notice at the
            ' bottom of the title band, below the centred title.
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", hfont, Brushes.Red, rs, sf)
        End If


        '*****************************DISEGNO TITOLI*******************
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rretit = New RectangleF(rstr.X, rstr.Y, rstr.Width, rstr.Height)
        g.DrawString("Quote", hfont, hbr, rretit, sf)
        g.DrawRectangle(hpenstr, rstr)

        rretit = New RectangleF(rnom.X, rnom.Y, rnom.Width, rnom.Height)
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Nspt", hfont, hbr, rretit, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Ndp", hfont, hbr, rretit, sf)
        End If
        g.DrawRectangle(hpenstr, rnom)

        rretit = New RectangleF(rskem.X, rskem.Y, rskem.Width, rskem.Height)
        g.DrawString("Skempton", hfont, hbr, rretit, sf)
        g.DrawRectangle(hpenstr, rskem)

        rretit = New RectangleF(rgibhol.X, rgibhol.Y, rgibhol.Width, rgibhol.Height)
        g.DrawString("Gibbs & Holts", hfont, hbr, rretit, sf)
        g.DrawRectangle(hpenstr, rgibhol)

        rretit = New RectangleF(rmeyerh.X, rmeyerh.Y, rmeyerh.Width, rmeyerh.Height)
        g.DrawString("Meyerhof", hfont, hbr, rretit, sf)
        g.DrawRectangle(hpenstr, rmeyerh)

        rretit = New RectangleF(rbazara.X, rbazara.Y, rbazara.Width, rbazara.Height)
        g.DrawString("Bazaraa", hfont, hbr, rretit, sf)
        g.DrawRectangle(hpenstr, rbazara)

        rretit = New RectangleF(rcubish.X, rcubish.Y, rcubish.Width, rcubish.Height)
        g.DrawString("Cubrinowski & Ischiara", hfont, hbr, rretit, sf)
        g.DrawRectangle(hpenstr, rcubish)

        rretit = New RectangleF(rscmeze.X, rscmeze.Y, rscmeze.Width, rscmeze.Height)
        g.DrawString("Schultze & Mezembach", hfont, hbr, rretit, sf)
        g.DrawRectangle(hpenstr, rscmeze)

        rretit = New RectangleF(rmed.X, rmed.Y, rmed.Width, rmed.Height)
        g.DrawString("Media", hfont, hbr, rretit, sf)
        g.DrawRectangle(hpenstr, rmed)

        rretit = New RectangleF(rmedst.X, rmedst.Y, rmedst.Width, rmedst.Height)
        g.DrawString("Media strato", hfont, hbr, rretit, sf)
        g.DrawRectangle(hpenstr, rmedst)

        '*************LEGENDA DELLE QUOTE**************
        If gs_numris <= 0 Then
            ' The message cell spans the full title width and is 200 pixels tall below the header
            ' row. bg was already disposed after the title fill, so only the other objects are
            ' released before returning.
            rretit = New RectangleF(rstr.X, rstr.Bottom, rtitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", hfont, Brushes.Red, rretit, sf)
            g.DrawRectangle(hpenstr, Rectangle.Round(rretit))
            hbr.Dispose()
            hpen.Dispose()
            hpenstr.Dispose()
            hfont.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        hfont.Dispose()
        hfont = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

        bg = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' Odd rows are filled before the text and border are drawn, so the stripe never covers
        ' them. Depths are shown with two decimals.
        For i = 0 To gs_numris - 1
            rs = New RectangleF(rgquote.Left, rgquote.Top + (i * rh), rgquote.Width, rh)

            If i Mod 2 <> 0 Then g.FillRectangle(bg, rs)
            g.DrawString((String.Format("{0:N2}", gs_risz(i))), hfont, hbr, rs, sf)
            g.DrawRectangle(hpenstr, Rectangle.Round(rs))
        Next i


        ' The upper bound gs_numris gives gs_numris + 1 elements, enough for indices 0 to
        ' gs_numris - 1.
        ReDim nomedia(gs_numris)
        bg.Dispose()
        bg = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        'Ciclo Sui numeri delle prove
        For i = 0 To gs_numris - 1
            'definisco il rettangolo di Nspt
            rs = New RectangleF(rgnspt.Left, rgnspt.Top + (i * rh), rgnspt.Width, rh)
            If i Mod 2 <> 0 Then g.FillRectangle(bg, rs)
            ' For SPT, the value is the blow count at the depth times the total correction for
            ' that depth, both computed from gs_risz(i). For DP, nomedia(i) and fok are passed to
            ' CalcNdpQuota and nomedia(i) is shown afterwards, so the cell holds whatever that
            ' call leaves in the element.
            If gs_punpro = TipoProva.spt Then
                nomedia(i) = CalcNSptQuota(gs_risz(i)) * CorrezioneSptTotale(gs_risz(i))
            Else
                CalcNdpQuota(gs_risz(i), nomedia(i), fok)
            End If
            g.DrawString((String.Format("{0:N1}", nomedia(i))), hfont, hbr, rs, sf)
            g.DrawRectangle(hpenstr, Rectangle.Round(rs))
        Next i

        ' Every correlation column follows this rule. When its flag is set, one rounded value per
        ' row is read from the matching array. When the flag is clear, the array is not read: one
        ' bordered cell spanning all gs_numris rows is handed to DisegnaGraficoNonDisponibile
        ' instead.
        If gs_spt_dr_skempt = True Then
            bg.Dispose()
            bg = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                'definisco il rettangolo della correzione di Skempt
                rs = New RectangleF(rgskem.Left, rgskem.Top + (i * rh), rgskem.Width, rh)
                If i Mod 2 <> 0 Then g.FillRectangle(bg, rs)
                g.DrawString((String.Format("{0:N0}", gs_risspt_dr_skempt(i))), hfont, hbr, rs, sf)
                g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            Next i
        Else : rs = New RectangleF(rgskem.Left, rgskem.Top, rgskem.Width, rh * gs_numris)
            g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rs), g)
        End If

        If gs_spt_dr_gibhol = True Then
            bg.Dispose()
            bg = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                'definisco il rettangolo della correzione di Gibbs & Holts
                rs = New RectangleF(rggibhol.Left, rggibhol.Top + (i * rh), rggibhol.Width, rh)
                If i Mod 2 <> 0 Then g.FillRectangle(bg, rs)
                g.DrawString((String.Format("{0:N0}", gs_risspt_dr_gibhol(i))), hfont, hbr, rs, sf)
                g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            Next i
        Else : rs = New RectangleF(rggibhol.Left, rggibhol.Top, rggibhol.Width, rh * gs_numris)
            g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rs), g)
        End If

        If gs_spt_dr_meyerh = True Then
            bg.Dispose()
            bg = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                'definisco il rettangolo della correzione di Meyerhof
                rs = New RectangleF(rgmeyerh.Left, rgmeyerh.Top + (i * rh), rgmeyerh.Width, rh)
                If i Mod 2 <> 0 Then g.FillRectangle(bg, rs)
                g.DrawString((String.Format("{0:N0}", gs_risspt_dr_meyerh(i))), hfont, hbr, rs, sf)
                g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            Next i
        Else : rs = New RectangleF(rgmeyerh.Left, rgmeyerh.Top, rgmeyerh.Width, rh * gs_numris)
            g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rs), g)
        End If

        If gs_spt_dr_bazara = True Then
            bg.Dispose()
            bg = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                'definisco il rettangolo della correzione di Bazaraa
                rs = New RectangleF(rgbazara.Left, rgbazara.Top + (i * rh), rgbazara.Width, rh)
                If i Mod 2 <> 0 Then g.FillRectangle(bg, rs)
                g.DrawString((String.Format("{0:N0}", gs_risspt_dr_bazara(i))), hfont, hbr, rs, sf)
                g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            Next i
        Else : rs = New RectangleF(rgbazara.Left, rgbazara.Top, rgbazara.Width, rh * gs_numris)
            g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rs), g)
        End If

        If gs_spt_dr_cubish = True Then
            bg.Dispose()
            bg = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                'definisco il rettangolo della correzione di Cubrinowski & Ichiara
                rs = New RectangleF(rgcubish.Left, rgcubish.Top + (i * rh), rgcubish.Width, rh)
                If i Mod 2 <> 0 Then g.FillRectangle(bg, rs)
                g.DrawString((String.Format("{0:N0}", gs_risspt_dr_cubish(i))), hfont, hbr, rs, sf)
                g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            Next i
        Else : rs = New RectangleF(rgcubish.Left, rgcubish.Top, rgcubish.Width, rh * gs_numris)
            g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rs), g)
        End If

        If gs_spt_dr_scmeze = True Then
            bg.Dispose()
            bg = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                'definisco il rettangolo della correzione di Schultze & Mezembach
                rs = New RectangleF(rgscmeze.Left, rgscmeze.Top + (i * rh), rgscmeze.Width, rh)
                If i Mod 2 <> 0 Then g.FillRectangle(bg, rs)
                g.DrawString((String.Format("{0:N0}", gs_risspt_dr_scmeze(i))), hfont, hbr, rs, sf)
                g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            Next i
        Else : rs = New RectangleF(rgscmeze.Left, rgscmeze.Top, rgscmeze.Width, rh * gs_numris)
            g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rs), g)
        End If

        ' The per-row mean column has no flag and is always drawn. The per-layer means below read
        ' the same array.
        bg.Dispose()
        bg = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        For i = 0 To gs_numris - 1
            'definisco il rettangolo del MEDIO
            rs = New RectangleF(rgmed.Left, rgmed.Top + (i * rh), rgmed.Width, rh)
            If i Mod 2 <> 0 Then g.FillRectangle(bg, rs)
            g.DrawString((String.Format("{0:N0}", gs_risspt_dr_medio(i))), hfont, hbr, rs, sf)
            g.DrawRectangle(hpenstr, Rectangle.Round(rs))
        Next i

        ' The layer accumulators are indexed by layer number up to gs_nrostr, so StratoQuota must
        ' return indices within 0 to gs_nrostr. str sums the positive means, c counts them and c1
        ' counts every row of the layer. ReDim already fills all of them with zeros.
        ReDim c(gs_nrostr), c1(gs_nrostr), pp(gs_numris), str(gs_nrostr)
        For i = 0 To gs_nrostr - 1
            str(i) = 0
            c(i) = 0
            If i <= UBound(nomedia) Then nomedia(i) = 0
            ss1 = 0
        Next i

        bg.Dispose()
        bg = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
        For i = 0 To gs_numris - 1

            ' StratoQuota's result is stored as a Double in pp and assigned to the Integer istr
            ' wherever a layer starts.
            pp(i) = StratoQuota(gs_risz(i))

            If i = 0 Then
                ' istr is the layer being accumulated, starting with the first reading's own layer.
                istr = pp(i)
                ' Only positive means enter the sum and count, but every row adds to c1. A layer's
                ' cell therefore spans all its rows while its average ignores the rest. Example:
                ' means 40, 0 and 60 give str = 100, c = 2 and c1 = 3, so a three-row cell shows
                ' 50.
                If gs_risspt_dr_medio(i) > 0 Then
                    str(istr) = str(istr) + gs_risspt_dr_medio(i)
                    c(istr) = c(istr) + 1
                End If
                c1(istr) = c1(istr) + 1
            Else
                ' A change of layer closes the previous one. ss1 is the running row total, so the
                ' cell starts at (ss1 - c1(istr)) * rh. For layers 0,0,1,1,1 the first cell covers
                ' rows 0 to 1 and is drawn at i = 2; the second covers rows 2 to 4 and is drawn at
                ' the last row.
                If pp(i) <> istr Then
                    ss1 = ss1 + c1(istr)
                    rs = New RectangleF(rgmedst.Left, rgmedst.Top + ((ss1 - c1(istr)) * rh), rgmedst.Width, rh * c1(istr))
                    ' Shading follows the parity of the layer index, not the row index.
                    If istr Mod 2 <> 0 Then g.FillRectangle(bg, rs)
                    ' A zero sum means no positive reading in the layer, so c(istr) is zero and 0
                    ' is written instead of dividing.
                    If str(istr) <> 0 Then
                        g.DrawString((String.Format("{0:N0}", (str(istr) / c(istr)))), hfont, hbr, rs, sf)
                    Else : g.DrawString(0, hfont, hbr, rs, sf)
                    End If
                    g.DrawRectangle(hpenstr, Rectangle.Round(rs))
                    ' Only consecutive rows are grouped. The new layer starts accumulating here,
                    ' and the current row is added to it just below.
                    istr = pp(i)
                End If
                If gs_risspt_dr_medio(i) > 0 Then
                    str(istr) = str(istr) + gs_risspt_dr_medio(i)
                    c(istr) = c(istr) + 1
                End If
                c1(istr) = c1(istr) + 1
            End If
            ' The last row always closes the current layer. If it also starts a new layer, both
            ' draws run in one pass. For layers 0, 0, 1 the change draws rows 0 to 1 with ss1 = 2,
            ' then this block adds c1(1) = 1 and draws row 2 alone at offset (3 - 1) * rh.
            If i = gs_numris - 1 Then
                ss1 = ss1 + c1(istr)
                'definisco il rettangolo della MEDIA STRATO
                rs = New RectangleF(rgmedst.Left, rgmedst.Top + ((ss1 - c1(istr)) * rh), rgmedst.Width, rh * c1(istr))
                If istr Mod 2 <> 0 Then g.FillRectangle(bg, rs)
                If str(istr) <> 0 Then
                    g.DrawString((String.Format("{0:N0}", (str(istr) / c(istr)))), hfont, hbr, rs, sf)
                Else : g.DrawString(0, hfont, hbr, rs, sf)
                End If
                g.DrawRectangle(hpenstr, Rectangle.Round(rs))
            End If
        Next i

        ' Every drawing object created in this method is released here. The Graphics object
        ' belongs to the paint event and is left to its owner.
        bg.Dispose()
        hbr.Dispose()
        hpen.Dispose()
        hpenstr.Dispose()
        hfont.Dispose()
        sf.Dispose()

    End Sub

End Class

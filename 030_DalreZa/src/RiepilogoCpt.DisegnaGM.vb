' Renders two printable summary tables of CPT results into a page rectangle on a Graphics surface:
' DisegnaG builds the one titled for the shear modulus, and DisegnaM builds the one titled for the
' confined modulus. Both use the same layout: a gradient title band, a header row of six columns,
' then one row per depth in gs_risz with alternate rows shaded. The depth and qc columns come
' first, followed by two method columns, a mean column, and a last column that merges consecutive
' rows of the same layer (from StratoQuota) into one cell showing their mean. Both read shared
' state only: gs_numris, gs_risz, gs_nrostr, the per-method result arrays and their enable flags,
' which must already be filled. When gs_numris is zero or less, only the headers and a red message
' are drawn before returning.
Imports System.Math

Partial Public Class RiepilogoCpt
    Inherits Form

    ''' <summary>
    ''' Draws the shear-modulus table inside rf. It sizes the bands from gs_numris and lays out the
    ''' columns, then fills them in order: depth, qc from CalcQcQuota, the two method columns (each
    ''' replaced by a single "not available" box when its flag is off), the mean column, and finally
    ''' the per-layer mean blocks. Every pen, brush, font and StringFormat it creates is disposed
    ''' before it returns, on both the early and the normal exit.
    ''' </summary>
    Private Sub DisegnaG(ByVal g As Graphics, ByVal rf As Rectangle)
        ' *************************************************************************************
        ' rf	rappenseta rettangolo nella pagina per il disegno
        ' *************************************************************************************
        Dim m As Integer
        Dim grND, esp, hrg As Integer
        Dim ft As Font
        Dim pnGri1 As Pen, pnGri2 As Pen
        Dim stFor As StringFormat
        Dim rtFer As RectangleF
        Dim mxz As Integer
        Dim lstr(), cntr() As Integer
        Dim qst() As Double
        Dim tot As Integer
        Dim mcnt(), qp() As Double
        Dim strat() As Double
        Dim br As Brush, br2 As Brush
        Dim rcTit, rcTes, rcLn3, rcLn4, rcLn5, rcMdd, rcLn6 As Rectangle
        Dim rcDtTes, rcDt3, rcDt4, rcDt5, rcDt6, rcDtMdd As Rectangle

        ' With no results there are no data rows, so grND is 0 and the header bands take a third
        ' of the page. Otherwise the headers are 100 px, the margin is 10, and the remaining
        ' height is split evenly, e.g. rf.Height=1000 and gs_numris=40 gives grND =
        ' Floor((1000-200-30)/40) = Floor(19.25) = 19 px per row.
        If gs_numris <= 0 Then
            hrg = CInt(rf.Height / 3)
            esp = 0
            grND = 0
        Else
            hrg = 100
            esp = CInt(hrg / 10)
            grND = CInt(Floor((rf.Height - 2 * hrg - 3 * esp) / gs_numris))
        End If
        br2 = New SolidBrush(Color.DarkBlue)
        pnGri2 = New Pen(Color.DarkBlue)

        ' Rettangoli disegno
        rcTit = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 2 * esp, hrg)
        ' The first column takes a seventh of the title width, and the next four take a fifth of
        ' the remainder each. The last column is sized as whatever is left up to rcTit.Right, so
        ' rounding error lands there, e.g. width 700 gives 100, then four of 120, then 120.
        rcTes = New Rectangle(rcTit.X, rcTit.Bottom + 10, CInt(rcTit.Width / 7), hrg)
        rcLn3 = New Rectangle(rcTes.Right, rcTes.Top, CInt((rcTit.Width - rcTes.Width) / 5), rcTes.Height)
        rcLn4 = New Rectangle(rcLn3.Right, rcTes.Top, CInt((rcTit.Width - rcTes.Width) / 5), rcTes.Height)
        rcLn5 = New Rectangle(rcLn4.Right, rcTes.Top, CInt((rcTit.Width - rcTes.Width) / 5), rcTes.Height)
        rcLn6 = New Rectangle(rcLn5.Right, rcTes.Top, CInt((rcTit.Width - rcTes.Width) / 5), rcTes.Height)
        rcMdd = New Rectangle(rcLn6.Right, rcTes.Top, rcTit.Right - rcLn6.Right, rcTes.Height)

        ' The data rectangles only supply the left edge, top and width of each column. Each row is
        ' placed by offsetting Top by m*grND, so the heights computed here are not used to size
        ' rows.
        rcDtTes = New Rectangle(rcTes.X, rcTes.Bottom, rcTes.Width, rf.Bottom - esp - rcTes.Bottom)
        rcDt3 = New Rectangle(rcLn3.X, rcLn3.Bottom, rcLn3.Width, rf.Bottom - esp - rcLn3.Bottom)
        rcDt4 = New Rectangle(rcLn4.X, rcLn4.Bottom, rcLn4.Width, rf.Bottom - esp - rcLn4.Bottom)
        rcDt5 = New Rectangle(rcLn5.X, rcLn5.Bottom, rcLn5.Width, rf.Bottom - esp - rcLn5.Bottom)
        rcDt6 = New Rectangle(rcLn6.X, rcLn6.Bottom, rcLn6.Width, rf.Bottom - esp - rcLn6.Bottom)
        rcDtMdd = New Rectangle(rcMdd.X, rcMdd.Bottom, rcMdd.Width, rf.Bottom - esp - rcMdd.Bottom)

        ' LineLimit keeps DrawString from showing a partly clipped last line when text wraps in a
        ' narrow cell.
        stFor = New StringFormat(StringFormatFlags.LineLimit)

        pnGri1 = New Pen(Color.Black, 1.0F)
        ' The gradient brush is tied to rcTit and is disposed right after the fill, and br is
        ' reassigned later to solid brushes.
        br = New Drawing2D.LinearGradientBrush(rcTit, Color.FromArgb(255, 137, 172, 228), Color.White, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, rcTit)

        br.Dispose()
        ' The title font scales with the band height, e.g. 100/4.5 ≈ 22.2 px.
        ft = New Font("Times new roman", CSng(rcTit.Height / 4.5), FontStyle.Regular, GraphicsUnit.Pixel)

        stFor.Alignment = StringAlignment.Center
        stFor.LineAlignment = StringAlignment.Center
        ' rtFer keeps the title rectangle until the header cells start, so the demo label below
        ' lands inside the title band.
        rtFer = New RectangleF(rcTit.X, rcTit.Y, rcTit.Width, rcTit.Height)

        g.DrawString("Risultati Modulo di Taglio per la prova C.P.T. " & umis_tens_scritta, ft, br2, rtFer, stFor)
        ft.Dispose()

        g.DrawRectangle(pnGri1, rcTit)

        ' The header font is smaller than the title font, e.g. 100/6.5 ≈ 15.4 px. The pen is
        ' disposed and recreated here with the same settings.
        ft = New Font("Times new roman", CSng(rcTes.Height / 6.5), FontStyle.Regular, GraphicsUnit.Pixel)
        pnGri1.Dispose()
        pnGri1 = New Pen(Color.Black, 1.0F)

        ' Far line alignment puts the demo label at the bottom of the title band, under the
        ' centred title text.
        If g_dp.DemoAttiva Then
            stFor.Alignment = StringAlignment.Center
            stFor.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", ft, Brushes.Red, rtFer, stFor)
        End If

        ' The alignment is reset because the demo branch changed LineAlignment, and every header
        ' cell needs it centred.
        stFor.Alignment = StringAlignment.Center
        stFor.LineAlignment = StringAlignment.Center
        rtFer = New RectangleF(rcTes.X, rcTes.Y, rcTes.Width, rcTes.Height)

        g.DrawString("Quote", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcTes)

        rtFer = New RectangleF(rcLn3.X, rcLn3.Y, rcLn3.Width, rcLn3.Height)

        g.DrawString("qc " & umis_tens_scritta, ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcLn3)

        rtFer = New RectangleF(rcLn4.X, rcLn4.Y, rcLn4.Width, rcLn4.Height)

        g.DrawString("Mayne e Rix", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcLn4)

        rtFer = New RectangleF(rcLn5.X, rcLn5.Y, rcLn5.Width, rcLn5.Height)

        g.DrawString("Imai e Tomaichi", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcLn5)

        rtFer = New RectangleF(rcLn6.X, rcLn6.Y, rcLn6.Width, rcLn6.Height)

        g.DrawString("Media", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcLn6)

        rtFer = New RectangleF(rcMdd.X, rcMdd.Y, rcMdd.Width, rcMdd.Height)

        g.DrawString("Media strato", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcMdd)

        ' Without results, a 200 px box spanning the full table width sits under the headers and
        ' carries the message. Resources are released here because the normal cleanup at the end
        ' is skipped.
        If gs_numris <= 0 Then
            rtFer = New RectangleF(rcTes.X, rcTes.Bottom, rcTit.Width, 200.0F)
            g.DrawString("Calcoli non eseguiti", ft, Brushes.Red, rtFer, stFor)
            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            br2.Dispose()
            pnGri2.Dispose()
            pnGri1.Dispose()
            ft.Dispose()
            stFor.Dispose()
            Return
        End If
        ft.Dispose()
        ' The data rows use a fixed 15 px font that does not depend on grND.
        ft = New Font("Times new roman", 15.0F, FontStyle.Regular, GraphicsUnit.Pixel)
        br = New SolidBrush(Color.FromArgb(255, 137, 172, 228))

        stFor.Alignment = StringAlignment.Center
        stFor.LineAlignment = StringAlignment.Center
        ' Row m sits at Top + m*grND, e.g. m=3 with grND=19 starts 57 px below the header. Odd
        ' rows are shaded first so the text and border draw over the fill.
        For m = 0 To gs_numris - 1
            rtFer = New RectangleF(rcDtTes.Left, rcDtTes.Top + m * grND, rcDtTes.Width, grND)
            If m Mod 2 <> 0 Then
                g.FillRectangle(br, rtFer)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(m)), ft, br2, rtFer, stFor)
            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
        Next
        ' qst and qp get upper bound gs_numris, so there is one entry per row plus a spare. Only
        ' qst is displayed.
        ReDim qst(gs_numris), qp(gs_numris)
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For m = 0 To gs_numris - 1
            rtFer = New RectangleF(rcDt3.Left, rcDt3.Top + m * grND, rcDt3.Width, grND)
            If m Mod 2 <> 0 Then
                g.FillRectangle(br, rtFer)
            End If
            ' CalcQcQuota is called with the row's depth together with qst(m) and qp(m). The cell
            ' then shows qst(m) multiplied by umis_tens_moltMPa, formatted with two decimals.
            Call CalcQcQuota(gs_risz(m), qst(m), qp(m))
            g.DrawString(String.Format("{0:N2}", qst(m) * umis_tens_moltMPa), ft, br2, rtFer, stFor)
            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
        Next

        ' When the method is enabled, each row shows its value with no decimals. When it is off, a
        ' single bordered box of height grND*gs_numris covers the whole column and is handed to
        ' DisegnaGraficoNonDisponibile.
        If gs_cpt_G_mayrix Then
            br.Dispose()
            br = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For m = 0 To gs_numris - 1
                rtFer = New RectangleF(rcDt4.Left, rcDt4.Top + m * grND, rcDt4.Width, grND)
                If m Mod 2 <> 0 Then
                    g.FillRectangle(br, rtFer)
                End If
                g.DrawString(String.Format("{0:N0}", gs_riscpt_G_mayrix(m)), ft, br2, rtFer, stFor)
                g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            Next
        Else
            rtFer = New RectangleF(rcDt4.Left, rcDt4.Top, rcDt4.Width, CInt(grND * gs_numris))

            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            Call DisegnaGraficoNonDisponibile(Rectangle.Round(rtFer), g)
        End If
        ' This is the same choice as the previous column, driven by gs_cpt_G_imatom and
        ' gs_riscpt_G_imatom.
        If gs_cpt_G_imatom Then
            br.Dispose()
            br = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For m = 0 To gs_numris - 1
                rtFer = New RectangleF(rcDt5.Left, rcDt5.Top + m * grND, rcDt5.Width, grND)
                If m Mod 2 <> 0 Then
                    g.FillRectangle(br, rtFer)
                End If
                g.DrawString(String.Format("{0:N0}", gs_riscpt_G_imatom(m)), ft, br2, rtFer, stFor)
                g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            Next
        Else
            rtFer = New RectangleF(rcDt5.Left, rcDt5.Top, rcDt5.Width, CInt(grND * gs_numris))

            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            Call DisegnaGraficoNonDisponibile(Rectangle.Round(rtFer), g)
        End If
        ' The mean column has no enable flag and is always filled row by row from
        ' gs_riscpt_G_medio.
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        For m = 0 To gs_numris - 1
            rtFer = New RectangleF(rcDt6.Left, rcDt6.Top + m * grND, rcDt6.Width, grND)
            If m Mod 2 <> 0 Then
                g.FillRectangle(br, rtFer)
            End If
            g.DrawString(String.Format("{0:N0}", gs_riscpt_G_medio(m)), ft, br2, rtFer, stFor)
            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
        Next
        ' lstr, cntr and mcnt are indexed by layer number and strat by row. Giving them an upper
        ' bound of gs_nrostr makes layer numbers 0 through gs_nrostr valid indices.
        ReDim lstr(gs_nrostr), cntr(gs_nrostr), strat(gs_numris)
        ReDim mcnt(gs_nrostr)

        ' Calcolo strati
        For m = 0 To gs_nrostr - 1
            mcnt(m) = 0
            lstr(m) = 0
            cntr(m) = 0
            ' tot counts the rows already covered by finished layer blocks. It sets where the next
            ' block starts and must begin at 0.
            tot = 0
        Next

        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
        ' Consecutive rows with the same layer are merged. mxz is the current layer; cntr counts
        ' its rows, while mcnt sums and lstr counts only its positive mean values. When the layer
        ' changes, the finished block is drawn before the new one starts. Example: layers 0,0,1
        ' with means 10,0,30 give a two-row block showing 10/1=10, then a one-row block showing
        ' 30.
        For m = 0 To gs_numris - 1
            strat(m) = StratoQuota(gs_risz(m))
            If m = 0 Then
                ' The layer returned by StratoQuota is used directly as an array index, so it must
                ' lie between 0 and gs_nrostr.
                mxz = CInt(strat(m))
                If gs_riscpt_G_medio(m) > 0 Then
                    mcnt(mxz) = mcnt(mxz) + gs_riscpt_G_medio(m)
                    lstr(mxz) = lstr(mxz) + 1
                End If
                cntr(mxz) = cntr(mxz) + 1
            Else
                ' A change of layer closes the block for mxz. It spans cntr(mxz) rows, starting
                ' tot-cntr(mxz) rows below rcDtMdd.Top once tot includes it.
                If strat(m) <> mxz Then
                    tot = tot + cntr(mxz)
                    rtFer = New RectangleF(rcDtMdd.Left, rcDtMdd.Top + (tot - cntr(mxz)) * grND, rcDtMdd.Width, grND * cntr(mxz))

                    ' Shading follows the parity of the layer number, not of the row, so a merged
                    ' block is shaded as one piece.
                    If mxz Mod 2 <> 0 Then
                        g.FillRectangle(br, rtFer)
                    End If

                    ' mcnt is non-zero only if at least one positive value was added, which means
                    ' lstr is then at least 1. A layer with no positive values shows 0 instead of
                    ' dividing.
                    If mcnt(mxz) <> 0 Then
                        g.DrawString(String.Format("{0:N0}", mcnt(mxz) / lstr(mxz)), ft, br2, rtFer, stFor)
                    Else
                        g.DrawString(CStr(0), ft, br2, rtFer, stFor)
                    End If

                    g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
                    mxz = CInt(strat(m))
                End If
                ' The current row is added to mxz after any switch, so the first row of a new
                ' layer counts toward that new layer.
                If gs_riscpt_G_medio(m) > 0 Then
                    mcnt(mxz) = mcnt(mxz) + gs_riscpt_G_medio(m)
                    lstr(mxz) = lstr(mxz) + 1
                End If
                cntr(mxz) = cntr(mxz) + 1
            End If
                ' The last row closes the final open block. Because this runs after the
                ' accumulation in the same pass, a final layer with a single row is still drawn.
                If m = gs_numris - 1 Then
                    tot = tot + cntr(mxz)
                    rtFer = New RectangleF(rcDtMdd.Left, rcDtMdd.Top + (tot - cntr(mxz)) * grND, rcDtMdd.Width, grND * cntr(mxz))

                    If mxz Mod 2 <> 0 Then
                        g.FillRectangle(br, rtFer)
                    End If

                    If mcnt(mxz) <> 0 Then
                        g.DrawString(String.Format("{0:N0}", mcnt(mxz) / lstr(mxz)), ft, br2, rtFer, stFor)
                    Else
                        g.DrawString(CStr(0), ft, br2, rtFer, stFor)
                    End If

                    g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
                End If

        Next

        ' Normal-path cleanup of everything this method created. The stock Brushes.Red is not
        ' disposed, because it is shared.
        br.Dispose()
        br2.Dispose()
        pnGri2.Dispose()
        pnGri1.Dispose()
        ft.Dispose()
        stFor.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the confined-modulus table with exactly the same layout, sizing and layer grouping as
    ''' DisegnaG. It differs only in the title, the two method headers, the flags gs_cpt_M_mitgard
    ''' and gs_cpt_M_lumnchri, and the arrays gs_riscpt_M_*. Any layout change made to one method
    ''' has to be repeated in the other to keep the two printed tables matching.
    ''' </summary>
    Private Sub DisegnaM(ByVal g As Graphics, ByVal rf As Rectangle)
        ' *************************************************************************************
        ' rf	rappenseta rettangolo nella pagina per il disegno
        ' *************************************************************************************
        Dim m As Integer
        Dim grND, esp, hrg As Integer
        Dim ft As Font
        Dim pnGri1 As Pen, pnGri2 As Pen
        Dim stFor As StringFormat
        Dim rtFer As RectangleF
        Dim mxz As Integer
        Dim lstr(), cntr() As Integer
        Dim qst() As Double
        Dim tot As Integer
        Dim mcnt(), qp() As Double
        Dim strat() As Double
        Dim br As Brush, br2 As Brush
        Dim rcTit, rcTes, rcLn3, rcLn4, rcLn5, rcMdd, rcLn6 As Rectangle
        Dim rcDtTes, rcDt3, rcDt4, rcDt5, rcDt6, rcDtMdd As Rectangle

        ' The sizing rule is identical to DisegnaG: no rows leaves grND at 0, otherwise the page
        ' height minus two 100 px bands and three 10 px margins is divided evenly among the rows
        ' and rounded down.
        If gs_numris <= 0 Then
            hrg = CInt(rf.Height / 3)
            esp = 0
            grND = 0
        Else
            hrg = 100
            esp = CInt(hrg / 10)
            grND = CInt(Floor((rf.Height - 2 * hrg - 3 * esp) / gs_numris))
        End If
        br2 = New SolidBrush(Color.DarkBlue)
        pnGri2 = New Pen(Color.DarkBlue)

        ' Rettangoli disegno
        rcTit = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 2 * esp, hrg)
        ' Columns are split in the same way as in DisegnaG: the depth column takes a seventh, four
        ' columns take a fifth of the rest each, and the final column absorbs the rounding
        ' remainder.
        rcTes = New Rectangle(rcTit.X, rcTit.Bottom + 10, CInt(rcTit.Width / 7), hrg)
        rcLn3 = New Rectangle(rcTes.Right, rcTes.Top, CInt((rcTit.Width - rcTes.Width) / 5), rcTes.Height)
        rcLn4 = New Rectangle(rcLn3.Right, rcTes.Top, CInt((rcTit.Width - rcTes.Width) / 5), rcTes.Height)
        rcLn5 = New Rectangle(rcLn4.Right, rcTes.Top, CInt((rcTit.Width - rcTes.Width) / 5), rcTes.Height)
        rcLn6 = New Rectangle(rcLn5.Right, rcTes.Top, CInt((rcTit.Width - rcTes.Width) / 5), rcTes.Height)
        rcMdd = New Rectangle(rcLn6.Right, rcTes.Top, rcTit.Right - rcLn6.Right, rcTes.Height)

        rcDtTes = New Rectangle(rcTes.X, rcTes.Bottom, rcTes.Width, rf.Bottom - esp - rcTes.Bottom)
        rcDt3 = New Rectangle(rcLn3.X, rcLn3.Bottom, rcLn3.Width, rf.Bottom - esp - rcLn3.Bottom)
        rcDt4 = New Rectangle(rcLn4.X, rcLn4.Bottom, rcLn4.Width, rf.Bottom - esp - rcLn4.Bottom)
        rcDt5 = New Rectangle(rcLn5.X, rcLn5.Bottom, rcLn5.Width, rf.Bottom - esp - rcLn5.Bottom)
        rcDt6 = New Rectangle(rcLn6.X, rcLn6.Bottom, rcLn6.Width, rf.Bottom - esp - rcLn6.Bottom)
        rcDtMdd = New Rectangle(rcMdd.X, rcMdd.Bottom, rcMdd.Width, rf.Bottom - esp - rcMdd.Bottom)

        stFor = New StringFormat(StringFormatFlags.LineLimit)

        pnGri1 = New Pen(Color.Black, 1.0F)
        br = New Drawing2D.LinearGradientBrush(rcTit, Color.FromArgb(255, 137, 172, 228), Color.White, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, rcTit)

        br.Dispose()
        ' rtFer still holds the title rectangle after this draw, and the demo label below relies
        ' on it.
        ft = New Font("Times new roman", CSng(rcTit.Height / 4.5), FontStyle.Regular, GraphicsUnit.Pixel)

        stFor.Alignment = StringAlignment.Center
        stFor.LineAlignment = StringAlignment.Center
        rtFer = New RectangleF(rcTit.X, rcTit.Y, rcTit.Width, rcTit.Height)

        g.DrawString("Risultati Modulo Confinato per la prova C.P.T. " & umis_tens_scritta, ft, br2, rtFer, stFor)
        ft.Dispose()

        g.DrawRectangle(pnGri1, rcTit)

        ft = New Font("Times new roman", CSng(rcTes.Height / 6.5), FontStyle.Regular, GraphicsUnit.Pixel)
        pnGri1.Dispose()
        pnGri1 = New Pen(Color.Black, 1.0F)

        ' Far line alignment places the demo label along the bottom edge of the title band. The
        ' alignment is reset to centred right after it.
        If g_dp.DemoAttiva Then
            stFor.Alignment = StringAlignment.Center
            stFor.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", ft, Brushes.Red, rtFer, stFor)
        End If

        stFor.Alignment = StringAlignment.Center
        stFor.LineAlignment = StringAlignment.Center
        rtFer = New RectangleF(rcTes.X, rcTes.Y, rcTes.Width, rcTes.Height)

        g.DrawString("Quote", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcTes)

        rtFer = New RectangleF(rcLn3.X, rcLn3.Y, rcLn3.Width, rcLn3.Height)

        g.DrawString("qc " & umis_tens_scritta, ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcLn3)

        rtFer = New RectangleF(rcLn4.X, rcLn4.Y, rcLn4.Width, rcLn4.Height)

        g.DrawString("Mitchell & Gardner", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcLn4)

        rtFer = New RectangleF(rcLn5.X, rcLn5.Y, rcLn5.Width, rcLn5.Height)

        g.DrawString("Lumne & Christophersen", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcLn5)

        rtFer = New RectangleF(rcLn6.X, rcLn6.Y, rcLn6.Width, rcLn6.Height)

        g.DrawString("Media", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcLn6)

        rtFer = New RectangleF(rcMdd.X, rcMdd.Y, rcMdd.Width, rcMdd.Height)

        g.DrawString("Media strato", ft, br2, rtFer, stFor)
        g.DrawRectangle(pnGri1, rcMdd)

        ' This is the early exit when there are no results: the message box is drawn under the
        ' headers and every created resource is disposed before returning.
        If gs_numris <= 0 Then
            rtFer = New RectangleF(rcTes.X, rcTes.Bottom, rcTit.Width, 200.0F)
            g.DrawString("Calcoli non eseguiti", ft, Brushes.Red, rtFer, stFor)
            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            br2.Dispose()
            pnGri2.Dispose()
            pnGri1.Dispose()
            ft.Dispose()
            stFor.Dispose()
            Return
        End If
        ft.Dispose()
        ft = New Font("Times new roman", 15.0F, FontStyle.Regular, GraphicsUnit.Pixel)
        br = New SolidBrush(Color.FromArgb(255, 137, 172, 228))

        stFor.Alignment = StringAlignment.Center
        stFor.LineAlignment = StringAlignment.Center
        ' The depth column uses the same rule as the others: row m at Top + m*grND, odd rows
        ' shaded first, then text and border drawn on top.
        For m = 0 To gs_numris - 1
            rtFer = New RectangleF(rcDtTes.Left, rcDtTes.Top + m * grND, rcDtTes.Width, grND)
            If m Mod 2 <> 0 Then
                g.FillRectangle(br, rtFer)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(m)), ft, br2, rtFer, stFor)
            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
        Next
        ReDim qst(gs_numris), qp(gs_numris)
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For m = 0 To gs_numris - 1
            rtFer = New RectangleF(rcDt3.Left, rcDt3.Top + m * grND, rcDt3.Width, grND)
            If m Mod 2 <> 0 Then
                g.FillRectangle(br, rtFer)
            End If
            ' qc is computed per depth through CalcQcQuota, and the qst value is scaled by
            ' umis_tens_moltMPa for display.
            Call CalcQcQuota(gs_risz(m), qst(m), qp(m))
            g.DrawString(String.Format("{0:N2}", qst(m) * umis_tens_moltMPa), ft, br2, rtFer, stFor)
            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
        Next

        ' gs_cpt_M_mitgard chooses between per-row values with no decimals and one full-height box
        ' passed to DisegnaGraficoNonDisponibile.
        If gs_cpt_M_mitgard Then
            br.Dispose()
            br = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For m = 0 To gs_numris - 1
                rtFer = New RectangleF(rcDt4.Left, rcDt4.Top + m * grND, rcDt4.Width, grND)
                If m Mod 2 <> 0 Then
                    g.FillRectangle(br, rtFer)
                End If
                g.DrawString(String.Format("{0:N0}", gs_riscpt_M_mitgard(m)), ft, br2, rtFer, stFor)
                g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            Next
        Else
            rtFer = New RectangleF(rcDt4.Left, rcDt4.Top, rcDt4.Width, CInt(grND * gs_numris))

            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            Call DisegnaGraficoNonDisponibile(Rectangle.Round(rtFer), g)
        End If
        ' This column repeats the same choice, using gs_cpt_M_lumnchri and gs_riscpt_M_lumnchri.
        If gs_cpt_M_lumnchri Then
            br.Dispose()
            br = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For m = 0 To gs_numris - 1
                rtFer = New RectangleF(rcDt5.Left, rcDt5.Top + m * grND, rcDt5.Width, grND)
                If m Mod 2 <> 0 Then
                    g.FillRectangle(br, rtFer)
                End If
                g.DrawString(String.Format("{0:N0}", gs_riscpt_M_lumnchri(m)), ft, br2, rtFer, stFor)
                g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            Next
        Else
            rtFer = New RectangleF(rcDt5.Left, rcDt5.Top, rcDt5.Width, CInt(grND * gs_numris))

            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
            Call DisegnaGraficoNonDisponibile(Rectangle.Round(rtFer), g)
        End If
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        ' The mean column is always drawn from gs_riscpt_M_medio and has no enable flag.
        For m = 0 To gs_numris - 1
            rtFer = New RectangleF(rcDt6.Left, rcDt6.Top + m * grND, rcDt6.Width, grND)
            If m Mod 2 <> 0 Then
                g.FillRectangle(br, rtFer)
            End If
            g.DrawString(String.Format("{0:N0}", gs_riscpt_M_medio(m)), ft, br2, rtFer, stFor)
            g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
        Next
        ReDim lstr(gs_nrostr), cntr(gs_nrostr), strat(gs_numris)
        ReDim mcnt(gs_nrostr)

        ' Calcolo strati
        For m = 0 To gs_nrostr - 1
            mcnt(m) = 0
            lstr(m) = 0
            cntr(m) = 0
            tot = 0
        Next

        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
        ' The layer grouping works as in DisegnaG but uses gs_riscpt_M_medio. Only positive values
        ' enter each layer's sum and count, and every row adds to the block height in cntr.
        For m = 0 To gs_numris - 1
            strat(m) = StratoQuota(gs_risz(m))
            If m = 0 Then
                mxz = CInt(strat(m))
                If gs_riscpt_M_medio(m) > 0 Then
                    mcnt(mxz) = mcnt(mxz) + gs_riscpt_M_medio(m)
                    lstr(mxz) = lstr(mxz) + 1
                End If
                cntr(mxz) = cntr(mxz) + 1
            Else
                ' On a change of layer, the finished block for mxz is drawn. It spans cntr(mxz)
                ' rows, is shaded by layer parity, and shows the mean or 0.
                If strat(m) <> mxz Then
                    tot = tot + cntr(mxz)
                    rtFer = New RectangleF(rcDtMdd.Left, rcDtMdd.Top + (tot - cntr(mxz)) * grND, rcDtMdd.Width, grND * cntr(mxz))

                    If mxz Mod 2 <> 0 Then
                        g.FillRectangle(br, rtFer)
                    End If

                    If mcnt(mxz) <> 0 Then
                        g.DrawString(String.Format("{0:N0}", mcnt(mxz) / lstr(mxz)), ft, br2, rtFer, stFor)
                    Else
                        g.DrawString(CStr(0), ft, br2, rtFer, stFor)
                    End If

                    g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
                    mxz = CInt(strat(m))
                End If
                If gs_riscpt_M_medio(m) > 0 Then
                    mcnt(mxz) = mcnt(mxz) + gs_riscpt_M_medio(m)
                    lstr(mxz) = lstr(mxz) + 1
                End If
                cntr(mxz) = cntr(mxz) + 1
            End If
                ' The final row closes the last open block after its own value has been added, so
                ' the layer at the bottom of the table is always drawn.
                If m = gs_numris - 1 Then
                    tot = tot + cntr(mxz)
                    rtFer = New RectangleF(rcDtMdd.Left, rcDtMdd.Top + (tot - cntr(mxz)) * grND, rcDtMdd.Width, grND * cntr(mxz))

                    If mxz Mod 2 <> 0 Then
                        g.FillRectangle(br, rtFer)
                    End If

                    If mcnt(mxz) <> 0 Then
                        g.DrawString(String.Format("{0:N0}", mcnt(mxz) / lstr(mxz)), ft, br2, rtFer, stFor)
                    Else
                        g.DrawString(CStr(0), ft, br2, rtFer, stFor)
                    End If

                    g.DrawRectangle(pnGri1, Rectangle.Round(rtFer))
                End If

        Next

        ' Releases the brushes, pens, font and StringFormat on the normal path, matching the
        ' cleanup done in the early exit.
        br.Dispose()
        br2.Dispose()
        pnGri2.Dispose()
        pnGri1.Dispose()
        ft.Dispose()
        stFor.Dispose()
    End Sub


End Class

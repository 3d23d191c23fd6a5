' Paints a summary table of shear-modulus results for an S.P.T. or D.P. test onto a Graphics
' surface, inside the rectangle it is given. DisegnaG draws a title band, then a header row with a
' depth column and six result columns, then one row per reading. The rows come from the shared
' arrays gs_risz and gs_risspt_g_*, and gs_numris gives their count. N values are recomputed per
' depth through ModuleSPT or ModuleDP. The last column merges the rows of each layer, found with
' StratoQuota, into one cell that shows that layer's mean.
Imports System.Drawing.Drawing2D

Partial Public Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

#Region " Grafica Windows Form "

    ''' <summary>
    ''' Every GDI object it creates is disposed before it returns, on both the early-exit path and
    ''' the normal path; rf is the drawing area and g the target surface.
    ''' </summary>
    Private Sub DisegnaG(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim bforte As Brush
        Dim font As Font
        Dim r As Rectangle, rAA As Rectangle
        Dim rAB As Rectangle
        Dim i As Integer
        Dim hr As Integer, dh As Integer, dx As Integer
        Dim sf As StringFormat
        Dim rt As RectangleF
        Dim pt As Pen, pc As Pen
        Dim bsfondo As Brush
        Dim np As Integer
        Dim somma() As Double
        Dim numero() As Integer
        Dim numerotot() As Integer
        Dim a() As Double
        Dim nspt() As Double
        Dim aux As Integer
        Dim isc As Integer

        ' With no results the title and header bands each take a third of the height and there are
        ' no margins, because no data rows follow.
        If gs_numris <= 0 Then
            hr = CInt(rf.Height / 3)
            dx = 0
            dh = 0
        Else
            hr = 100
            dx = CInt(hr / 10)
            ' The height left after two 100-pixel bands and three 10-pixel gaps is split evenly
            ' among the readings, e.g. a height of 730 with 10 readings gives dh = (730 - 200 -
            ' 30) / 10 = 50.
            dh = Math.Floor((rf.Height - (2 * hr) - (3 * dx)) / gs_numris)
        End If

        bforte = New SolidBrush(Color.DarkBlue)
        pc = New Pen(Color.DarkBlue)
        rAA = New Rectangle(rf.X + dx, rf.Y + dx, rf.Width - (2 * dx), hr)
        ' The depth column takes an eighth of the width; the six columns after it share the rest,
        ' e.g. a band 800 wide gives 100 for depth and CInt(700/6) = 117 each.
        r = New Rectangle(rAA.X, rAA.Bottom + dx, CInt(rAA.Width / 8), hr)
        Dim rAC, rAD, rAE, rSP, rE As Rectangle
        rSP = New Rectangle(r.Right, r.Top, CInt((rAA.Width - r.Width) / 6), r.Height)
        rE = New Rectangle(rSP.Right, r.Top, CInt((rAA.Width - r.Width) / 6), r.Height)
        rAD = New Rectangle(rE.Right, r.Top, CInt((rAA.Width - r.Width) / 6), r.Height)
        rAE = New Rectangle(rAD.Right, r.Top, CInt((rAA.Width - r.Width) / 6), r.Height)
        rAB = New Rectangle(rAE.Right, r.Top, CInt((rAA.Width - r.Width) / 6), r.Height)
        ' The last header cell absorbs the rounding remainder so the row ends exactly at the
        ' band's right edge (800 - 100 - 5*117 = 115 in the example above).
        rAC = New Rectangle(rAB.Right, r.Top, rAA.Right - rAB.Right, r.Height)
        Dim rSP2, rE2, rAD2, rAA2, rAB2, rAC2, rAE2 As Rectangle
        ' Each body rectangle sits under the header rectangle named in its constructor, not under
        ' the one with the matching name: rE2 lies under the Nspt header, rAD2 under Otha & Goto,
        ' rAA2 under Ohsaki & Iwasaki, rAB2 under Crespellani & Vannucchi, rAC2 under Media and
        ' rAE2 under Media strato.
        rSP2 = New Rectangle(r.X, r.Bottom, r.Width, rf.Bottom - dx - r.Bottom)
        rE2 = New Rectangle(rSP.X, rSP.Bottom, rSP.Width, rf.Bottom - dx - rSP.Bottom)
        rAD2 = New Rectangle(rE.X, rE.Bottom, rE.Width, rf.Bottom - dx - rE.Bottom)
        rAA2 = New Rectangle(rAD.X, rAD.Bottom, rAD.Width, rf.Bottom - dx - rAD.Bottom)
        rAB2 = New Rectangle(rAE.X, rAE.Bottom, rAE.Width, rf.Bottom - dx - rAE.Bottom)
        rAC2 = New Rectangle(rAB.X, rAB.Bottom, rAB.Width, rf.Bottom - dx - rAB.Bottom)
        rAE2 = New Rectangle(rAC.X, rAC.Bottom, rAC.Width, rf.Bottom - dx - rAC.Bottom)

        sf = New StringFormat(StringFormatFlags.LineLimit)
        pt = New Pen(Color.Black, 1)
        ' The gradient is built on rAA itself, so it runs corner to corner across the title band.
        bsfondo = New Drawing2D.LinearGradientBrush(rAA, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(bsfondo, rAA)
        bsfondo.Dispose()
        font = New Font("Times new roman", rAA.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rt = New RectangleF(rAA.X, rAA.Y, rAA.Width, rAA.Height)
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Modulo di Taglio per la prova S.P.T. " & umis_tens_scritta, font, bforte, rt, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Modulo di Taglio per la prova D.P. " & umis_tens_scritta, font, bforte, rt, sf)
        End If
        font.Dispose()
        g.DrawRectangle(pt, rAA)
        ' Header text is sized from the band height: 100/6.5 gives about 15 px once results exist,
        ' close to the 15 px body font.
        font = New Font("Times new roman", rAA.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pt.Dispose()
        pt = New Pen(Color.Black, 1) 'nerot20
        ' The demo notice reuses the title rectangle, aligned to its bottom edge so it does not
        ' overlap the centred title.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rt, sf)
        End If
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rt = New RectangleF(r.X, r.Y, r.Width, r.Height)
        g.DrawString("Quote", font, bforte, rt, sf)
        g.DrawRectangle(pt, r)

        rt = New RectangleF(rSP.X, rSP.Y, rSP.Width, rSP.Height)
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Nspt", font, bforte, rt, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Ndp", font, bforte, rt, sf)
        End If
        g.DrawRectangle(pt, rSP)

        rt = New RectangleF(rE.X, rE.Y, rE.Width, rE.Height)
        g.DrawString("Otha & Goto", font, bforte, rt, sf)
        g.DrawRectangle(pt, rE)

        rt = New RectangleF(rAD.X, rAD.Y, rAD.Width, rAD.Height)
        g.DrawString("Ohsaki & Iwasaki", font, bforte, rt, sf)
        g.DrawRectangle(pt, rAD)

        rt = New RectangleF(rAE.X, rAE.Y, rAE.Width, rAE.Height)
        g.DrawString("Crespellani & Vannucchi", font, bforte, rt, sf)
        g.DrawRectangle(pt, rAE)

        rt = New RectangleF(rAB.X, rAB.Y, rAB.Width, rAB.Height)
        g.DrawString("Media", font, bforte, rt, sf)
        g.DrawRectangle(pt, rAB)

        rt = New RectangleF(rAC.X, rAC.Y, rAC.Width, rAC.Height)
        g.DrawString("Media strato", font, bforte, rt, sf)
        g.DrawRectangle(pt, rAC)

        ' The notice sits right below the header row, spans the full table width and is 200 px
        ' high; bsfondo was already disposed, so only the remaining objects are released here.
        If gs_numris <= 0 Then
            rt = New RectangleF(r.X, r.Bottom, rAA.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rt, sf)
            g.DrawRectangle(pt, Rectangle.Round(rt))
            bforte.Dispose()
            pc.Dispose()
            pt.Dispose()
            font.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        font.Dispose()
        font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        bsfondo = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        ' Every data column below uses the same row geometry, top + i*dh with height dh, so rows
        ' line up across columns; odd rows get a background fill.
        For i = 0 To gs_numris - 1
            rt = New RectangleF(rSP2.Left, rSP2.Top + (i * dh), rSP2.Width, dh)
            If i Mod 2 Then g.FillRectangle(bsfondo, rt)
            g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, bforte, rt, sf)
            g.DrawRectangle(pt, Rectangle.Round(rt))
        Next
        ' nspt holds one more slot than there are readings.
        ReDim nspt(gs_numris)
        'ciclo a sola quota strato
        bsfondo.Dispose()
        bsfondo = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For i = 0 To gs_numris - 1
            rt = New RectangleF(rE2.Left, rE2.Top + (i * dh), rE2.Width, dh)
            If i Mod 2 Then g.FillRectangle(bsfondo, rt)
            ' For S.P.T. the value is the depth N multiplied by the total correction factor; for
            ' D.P., CalcNdpQuota receives nspt(i) and aux as arguments and the value shown is
            ' whatever nspt(i) holds after the call.
            If gs_punpro = TipoProva.spt Then
                nspt(i) = ModuleSPT.CalcNSptQuota(gs_risz(i)) * ModuleSPT.CorrezioneSptTotale(gs_risz(i))
            Else
                ModuleDP.CalcNdpQuota(gs_risz(i), nspt(i), aux)
            End If
            g.DrawString(String.Format("{0:N1}", nspt(i)), font, bforte, rt, sf)
            g.DrawRectangle(pt, Rectangle.Round(rt))
        Next
        ' When a method's results are not enabled, its column becomes one tall cell spanning all
        ' gs_numris rows, and DisegnaGraficoNonDisponibile is drawn in it instead of values.
        If gs_spt_g_othagoto Then
            bsfondo.Dispose()
            bsfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                rt = New RectangleF(rAD2.Left, rAD2.Top + (i * dh), rAD2.Width, dh)
                If i Mod 2 Then g.FillRectangle(bsfondo, rt)
                g.DrawString(String.Format("{0:N0}", gs_risspt_g_othagoto(i)), font, bforte, rt, sf)
                g.DrawRectangle(pt, Rectangle.Round(rt))
            Next
        Else
            rt = New RectangleF(rAD2.Left, rAD2.Top, rAD2.Width, dh * gs_numris)
            g.DrawRectangle(pt, Rectangle.Round(rt))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rt), g)
        End If
        If gs_spt_g_ohsaiwas Then
            bsfondo.Dispose()
            bsfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                rt = New RectangleF(rAA2.Left, rAA2.Top + (i * dh), rAA2.Width, dh)
                If i Mod 2 Then g.FillRectangle(bsfondo, rt)
                g.DrawString(String.Format("{0:N0}", gs_risspt_g_ohsaiwas(i)), font, bforte, rt, sf)
                g.DrawRectangle(pt, Rectangle.Round(rt))
            Next
        Else
            rt = New RectangleF(rAA2.Left, rAA2.Top, rAA2.Width, dh * gs_numris)
            g.DrawRectangle(pt, Rectangle.Round(rt))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rt), g)
        End If
        If gs_spt_g_crespvan Then
            bsfondo.Dispose()
            bsfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                rt = New RectangleF(rAB2.Left, rAB2.Top + (i * dh), rAB2.Width, dh)
                If i Mod 2 Then g.FillRectangle(bsfondo, rt)
                g.DrawString(String.Format("{0:N0}", gs_risspt_g_crespvan(i)), font, bforte, rt, sf)
                g.DrawRectangle(pt, Rectangle.Round(rt))
            Next
        Else
            rt = New RectangleF(rAB2.Left, rAB2.Top, rAB2.Width, dh * gs_numris)
            g.DrawRectangle(pt, Rectangle.Round(rt))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rt), g)
        End If
        ' The Media column is always drawn, whatever the flags.
        bsfondo.Dispose()
        bsfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        For i = 0 To gs_numris - 1
            rt = New RectangleF(rAC2.Left, rAC2.Top + (i * dh), rAC2.Width, dh)
            If i Mod 2 Then g.FillRectangle(bsfondo, rt)
            g.DrawString(String.Format("{0:N0}", gs_risspt_g_medio(i)), font, bforte, rt, sf)
            g.DrawRectangle(pt, Rectangle.Round(rt))
        Next
        ' These per-layer arrays are indexed by the layer number that StratoQuota returns, so they
        ' are sized by gs_nrostr, not by the reading count.
        ReDim numero(gs_nrostr)
        ReDim numerotot(gs_nrostr)
        ReDim a(gs_numris)
        ReDim somma(gs_nrostr)
        For i = 0 To gs_nrostr - 1
            somma(i) = 0
            numero(i) = 0
            If i <= UBound(nspt) Then nspt(i) = 0
            isc = 0
        Next
        bsfondo.Dispose()
        bsfondo = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
        ' Consecutive readings in the same layer are gathered into one merged cell; a cell is
        ' drawn when the layer changes, and also after the last reading. For layers 0,0,1,1,1 the
        ' change at i=2 gives isc=2 and a cell over rows 0-1, and the final reading gives isc=5
        ' and a cell over rows 2-4.
        For i = 0 To gs_numris - 1
            a(i) = StratoQuota(gs_risz(i))
            ' np starts at the layer the first reading falls in.
            If i = 0 Then
                np = a(i)
                ' Only positive means enter the layer average, but every row counts in numerotot,
                ' so the merged cell still covers rows that have no value.
                If gs_risspt_g_medio(i) > 0 Then
                    somma(np) = somma(np) + gs_risspt_g_medio(i)
                    numero(np) = numero(np) + 1
                End If
                numerotot(np) = numerotot(np) + 1
            Else
                If a(i) <> np Then
                    isc = isc + numerotot(np)
                    ' isc is the running total of rows already emitted, so subtracting this
                    ' layer's count gives the cell's first row.
                    rt = New RectangleF(rAE2.Left, rAE2.Top + ((isc - numerotot(np)) * dh), rAE2.Width, dh * numerotot(np))
                    If np Mod 2 Then g.FillRectangle(bsfondo, rt)
                    ' somma is non-zero only after at least one positive value has been added, so
                    ' numero is at least 1 whenever the division runs.
                    If somma(np) Then
                        g.DrawString(String.Format("{0:N0}", somma(np) / numero(np)), font, bforte, rt, sf)
                    Else
                        ' A layer with no positive values shows 0.
                        g.DrawString(0, font, bforte, rt, sf)
                    End If
                    g.DrawRectangle(pt, Rectangle.Round(rt))
                    np = a(i)
                End If
                If gs_risspt_g_medio(i) > 0 Then
                    somma(np) = somma(np) + gs_risspt_g_medio(i)
                    numero(np) = numero(np) + 1
                End If
                numerotot(np) = numerotot(np) + 1
            End If
            ' The last reading has no following layer change to trigger its cell, so the open
            ' layer is drawn here.
            If i = gs_numris - 1 Then
                isc = isc + numerotot(np)
                rt = New RectangleF(rAE2.Left, rAE2.Top + ((isc - numerotot(np)) * dh), rAE2.Width, dh * numerotot(np))
                If np Mod 2 Then g.FillRectangle(bsfondo, rt)
                If somma(np) Then
                    g.DrawString(String.Format("{0:N0}", somma(np) / numero(np)), font, bforte, rt, sf)
                Else
                    g.DrawString(0, font, bforte, rt, sf)
                End If
                g.DrawRectangle(pt, Rectangle.Round(rt))
            End If
        Next
        ' bsfondo is still the merged-cell brush at this point and is released with the rest.
        bforte.Dispose()
        pc.Dispose()
        pt.Dispose()
        font.Dispose()
        sf.Dispose()
        bsfondo.Dispose()
    End Sub

#End Region

End Class

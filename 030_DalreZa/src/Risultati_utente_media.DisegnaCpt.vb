' Draws, with GDI+, a table of layer-by-layer averages of CPT results onto a Graphics surface the
' caller supplies. The single drawing method first lays out a title band, a header row and one
' value column per quantity. It then maps each result's depth to a layer index and sums that
' result's value into per-layer sum and count arrays, printing sum divided by count in each
' layer's row. Every column shares those two arrays and zeroes them while it is drawn, so each
' accumulation pass has to come after the previous column's drawing loop. With a result count of
' zero, only the headers and a red notice are drawn.
Partial Class Risultati_utente_media
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws inside rf on g; neither is disposed here. gs_numris results are spread over gs_nrostr
    ''' layers. Row i of every value column is the band at Top + i*dy, so each value row lines up
    ''' with the matching layer label.
    ''' </summary>
    Private Sub DisegnaCptUtenteMediaStrato(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim b, db As Brush
        Dim y_off, dy, row As Integer
        Dim f As Font
        Dim y As Double
        Dim i As Integer
        Dim dsux() As Double
        ' Per-layer count of results that contributed, sized gs_nrostr+1 and indexed by layer; it
        ' pairs with dsoma so a cell shows dsoma/denom.
        Dim denom(gs_nrostr) As Integer
        Dim dmux() As Double
        Dim p, n As Pen
        ' Per-result qc value and layer index; they are filled once and then reused by every
        ' column's pass.
        Dim imis_qc(gs_numris) As Double
        Dim imis_z(gs_numris) As Double
        Dim rp1 As RectangleF
        Dim rt, rz, rqc, rdp, rfi, re, rg, rsu, rm, rs0, rko As Rectangle
        Dim rqcm, rq, r, rfi_v, re_v, rg_v, rsu_v, rm_v, rs0_v, rko_v As Rectangle
        Dim sf As StringFormat
        ' Per-layer running sum; like denom, it is shared by all columns and cleared row by row as
        ' each column is drawn.
        Dim dsoma(gs_nrostr) As Double
        ' With no results the title band takes a third of the height, margins drop to zero and no
        ' data rows are sized, since only a notice follows the headers.
        If gs_numris <= 0 Then
            y_off = rf.Height / 3
            dy = 0
            row = 0
        Else
            ' Fixed 100-pixel header bands, with a 10-pixel margin (row) around and between them.
            y_off = 100
            row = y_off / 10
            ' Row height is the space left after two header bands and three margins, split over
            ' gs_nrostr. Example: Height 1000, y_off 100, row 10 gives 1000 - 200 - 30 = 770; with
            ' 77 layers dy is 10.
            dy = Math.Floor((rf.Height - 2 * y_off - 3 * row) / Math.Max(gs_nrostr, 1))
        End If

        db = New SolidBrush(Color.DarkBlue)
        n = New Pen(Color.DarkBlue)
        ' The title band spans the full width less a margin on each side, and the header cells
        ' start one margin below it.
        rt = New Rectangle(rf.X + row, rf.Y + row, rf.Width - 2 * row, y_off)
        ' The layer-number and qc columns each take a fourteenth of the title width, and the eight
        ' quantity columns split the rest evenly. Example: a title width of 1400 gives 100 and
        ' 100, leaving 1200, so each quantity column is 150 wide.
        rz = New Rectangle(rt.X, rt.Bottom + row, rt.Width / 14, y_off)
        rqc = New Rectangle(rz.Right, rz.Top, rt.Width / 14, y_off)
        rdp = New Rectangle(rqc.Right, rz.Top, (rt.Right - rqc.Right) / 8, y_off)
        rfi = New Rectangle(rdp.Right, rz.Top, (rt.Right - rqc.Right) / 8, y_off)
        re = New Rectangle(rfi.Right, rz.Top, (rt.Right - rqc.Right) / 8, y_off)
        rg = New Rectangle(re.Right, rz.Top, (rt.Right - rqc.Right) / 8, y_off)
        rsu = New Rectangle(rg.Right, rz.Top, (rt.Right - rqc.Right) / 8, y_off)
        rm = New Rectangle(rsu.Right, rz.Top, (rt.Right - rqc.Right) / 8, y_off)
        rs0 = New Rectangle(rm.Right, rz.Top, (rt.Right - rqc.Right) / 8, y_off)
        ' The last column runs to the title's right edge, so any rounding left by the eight-way
        ' split is absorbed here instead of leaving a gap.
        rko = New Rectangle(rs0.Right, rz.Top, rt.Right - rs0.Right, y_off)

        ' Each value column starts directly under its header and reaches one margin above rf's
        ' bottom; its width matches the header so the borders line up.
        rqcm = New Rectangle(rz.X, rz.Bottom, rz.Width, rf.Bottom - row - rz.Bottom)
        rq = New Rectangle(rqc.X, rqc.Bottom, rqc.Width, rf.Bottom - row - rqc.Bottom)
        r = New Rectangle(rdp.X, rdp.Bottom, rdp.Width, rf.Bottom - row - rdp.Bottom)
        rfi_v = New Rectangle(rfi.X, rfi.Bottom, rfi.Width, rf.Bottom - row - rfi.Bottom)
        re_v = New Rectangle(re.X, re.Bottom, re.Width, rf.Bottom - row - re.Bottom)
        rg_v = New Rectangle(rg.X, rg.Bottom, rg.Width, rf.Bottom - row - rg.Bottom)
        rsu_v = New Rectangle(rsu.X, rsu.Bottom, rsu.Width, rf.Bottom - row - rsu.Bottom)
        rm_v = New Rectangle(rm.X, rm.Bottom, rm.Width, rf.Bottom - row - rm.Bottom)
        rs0_v = New Rectangle(rs0.X, rs0.Bottom, rs0.Width, rf.Bottom - row - rs0.Bottom)
        rko_v = New Rectangle(rko.X, rko.Bottom, rko.Width, rf.Bottom - row - rko.Bottom)

        ' One StringFormat serves every label; its alignment is reset before each group of strings
        ' because the demo notice changes it.
        sf = New StringFormat(StringFormatFlags.LineLimit)

        p = New Pen(Color.Black, 1)
        b = New Drawing2D.LinearGradientBrush(rt, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(b, rt)
        b.Dispose()
        ' The title font is a third of the band height, about 33 px for a 100 px band.
        f = New Font("Times new roman", rt.Height / 3, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rp1 = New RectangleF(rt.X, rt.Y, rt.Width, rt.Height)
        g.DrawString("Risultati medi strato per strato per la prova C.P.T.", f, db, rp1, sf)
        f.Dispose()
        g.DrawRectangle(p, rt)

        ' The header font is a seventh of the band height, about 14 px for a 100 px band; the
        ' no-results notice uses it too.
        f = New Font("Times new roman", rt.Height / 7, FontStyle.Regular, GraphicsUnit.Pixel)
        p.Dispose()
        p = New Pen(Color.Black, 1)
        ' In demo mode a red notice is drawn along the bottom of the title band, and the centred
        ' alignment is restored right after.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", f, Brushes.Red, rp1, sf)
        End If
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        ' Each header colour is later reused to stripe the odd rows of the same value column, so
        ' the header and its cells match.
        b = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        rp1 = New RectangleF(rz.X, rz.Y, rz.Width, rz.Height)
        g.FillRectangle(b, rp1)
        g.DrawString("Numero strato", f, db, rp1, sf)
        g.DrawRectangle(p, rz)

        rp1 = New RectangleF(rqc.X, rqc.Y, rqc.Width, rqc.Height)
        g.FillRectangle(b, rp1)
        ' The qc, elastic, shear, undrained and confined headers carry the suffix
        ' umis_tens_scritta; of their values, only qc is multiplied by umis_tens_moltMPa before
        ' display.
        g.DrawString("qc medio " & umis_tens_scritta, f, db, rp1, sf)
        g.DrawRectangle(p, rqc)

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 133, 213, 170))
        rp1 = New RectangleF(rdp.X, rdp.Y, rdp.Width, rdp.Height)
        g.FillRectangle(b, rp1)
        g.DrawString("Densità relativa [%]", f, db, rp1, sf)
        g.DrawRectangle(p, rdp)

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 187, 232, 140))
        rp1 = New RectangleF(rfi.X, rfi.Y, rfi.Width, rfi.Height)
        g.FillRectangle(b, rp1)
        g.DrawString("Angolo d'attrito [gradi]", f, db, rp1, sf)
        g.DrawRectangle(p, rfi)

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 220, 243, 122))
        rp1 = New RectangleF(re.X, re.Y, re.Width, re.Height)
        g.FillRectangle(b, rp1)
        g.DrawString("Modulo elastico " & umis_tens_scritta, f, db, rp1, sf)
        g.DrawRectangle(p, re)

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 255, 102))
        rp1 = New RectangleF(rg.X, rg.Y, rg.Width, rg.Height)
        g.FillRectangle(b, rp1)
        g.DrawString("Modulo di taglio " & umis_tens_scritta, f, db, rp1, sf)
        g.DrawRectangle(p, rg)

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 231, 110))
        rp1 = New RectangleF(rsu.X, rsu.Y, rsu.Width, rsu.Height)
        g.FillRectangle(b, rp1)
        g.DrawString("Resistenza non drenata " & umis_tens_scritta, f, db, rp1, sf)
        g.DrawRectangle(p, rsu)

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 200, 120))
        rp1 = New RectangleF(rm.X, rm.Y, rm.Width, rm.Height)
        g.FillRectangle(b, rp1)
        g.DrawString("Modulo confinato " & umis_tens_scritta, f, db, rp1, sf)
        g.DrawRectangle(p, rm)

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 162, 135))
        rp1 = New RectangleF(rs0.X, rs0.Y, rs0.Width, rs0.Height)
        g.FillRectangle(b, rp1)
        g.DrawString("Grado di sovraconsolidazione [-]", f, db, rp1, sf)
        g.DrawRectangle(p, rs0)

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 145, 169))
        rp1 = New RectangleF(rko.X, rko.Y, rko.Width, rko.Height)
        g.FillRectangle(b, rp1)
        g.DrawString("Coefficiente di spinta a riposo [-]", f, db, rp1, sf)
        g.DrawRectangle(p, rko)

        ' Without results, draws a red notice 200 px high under the headers. It then frees every
        ' GDI object created so far and leaves before any result array is read.
        If gs_numris <= 0 Then
            rp1 = New RectangleF(rz.X, rz.Bottom, rt.Width, 200)
            g.DrawString("Calcoli non eseguiti", f, Brushes.Red, rp1, sf)
            g.DrawRectangle(p, Rectangle.Round(rp1))

            b.Dispose()
            db.Dispose()
            n.Dispose()
            p.Dispose()
            f.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        f.Dispose()
        ' Cells use a fixed 15 px font whatever the band height.
        f = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        b.Dispose()
        ' This brush stripes the layer-label and qc columns.
        b = New SolidBrush(Color.FromArgb(255, 137, 172, 228))

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' Maps each result's depth gs_risz(i) to a layer index through StratoQuota. CalcQcQuota is
        ' relied on to write the qc at that depth into imis_qc(i), which the qc pass reads.
        For i = 0 To gs_numris - 1
            imis_z(i) = StratoQuota(gs_risz(i))
            CalcQcQuota(gs_risz(i), imis_qc(i), y)
        Next

        ' Layer labels are 1-based, so row 0 reads Strato 1. Odd rows get the background fill,
        ' which gives alternating stripes.
        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(rqcm.Left, rqcm.Top + i * dy, rqcm.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            g.DrawString("Strato " & i + 1, f, db, rp1, sf)
            g.DrawRectangle(p, Rectangle.Round(rp1))
        Next

        ' Every result counts toward its layer's qc mean, including results whose qc is zero.
        For i = 0 To gs_numris - 1
            dsoma(imis_z(i)) += imis_qc(i)
            denom(imis_z(i)) += 1
        Next

        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(rq.Left, rq.Top + i * dy, rq.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            ' Shows the mean qc after scaling by umis_tens_moltMPa. Example: qc values of 4, 5 and
            ' 6 in one layer with a factor of 1 give 15/3 = 5.00. A layer with no results, or
            ' whose values sum to zero, shows 0.
            If dsoma(i) <> 0 And denom(i) <> 0 Then
                g.DrawString(String.Format("{0:N2}", dsoma(i) * umis_tens_moltMPa / denom(i)), f, db, rp1, sf)
            Else
                g.DrawString(0, f, db, rp1, sf)
            End If
            g.DrawRectangle(p, Rectangle.Round(rp1))

            ' Zeroing here lets the next column reuse the arrays; without it, qc sums would leak
            ' into the relative-density means.
            dsoma(i) = 0
            denom(i) = 0
        Next

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 133, 213, 170))

        ' The correlation chosen for each layer (gs_cpt_dr, indexed by layer) decides which result
        ' array feeds that layer. A result counts only when that correlation's flag is set and its
        ' value is positive; otherwise neither the sum nor the count changes, so zero or negative
        ' values never lower the mean. The nessun choice adds nothing, which leaves the layer at
        ' 0.
        For i = 0 To gs_numris - 1
            Select Case gs_cpt_dr(imis_z(i))
                Case DrCorrelCPT.baldi
                    If gs_cpt_dr_baldi And gs_riscpt_dr_baldi(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_dr_baldi(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If
                Case DrCorrelCPT.harman
                    If gs_cpt_dr_harman And gs_riscpt_dr_harman(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_dr_harman(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If
                Case DrCorrelCPT.jamiol
                    If gs_cpt_dr_jamiol And gs_riscpt_dr_jamiol(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_dr_jamiol(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If
                Case DrCorrelCPT.lancellotta
                    If gs_cpt_dr_lancel And gs_riscpt_dr_lancel(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_dr_lancel(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case DrCorrelCPT.nessun
                    dsoma(imis_z(i)) += 0

                Case DrCorrelCPT.schmertmann
                    If gs_cpt_dr_schmer And gs_riscpt_dr_schmer(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_dr_schmer(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If
            End Select
        Next

        ' Every column from here on follows the same drawing pattern: stripe the odd rows in the
        ' column colour, print the mean or 0, then clear that layer's sum and count.
        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(r.Left, r.Top + i * dy, r.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            If (dsoma(i) <> 0) And (denom(i) <> 0) Then
                ' Relative density is shown as a whole number. Example: 55, 61 and 62 in one layer
                ' give 178/3 = 59.33, displayed as 59.
                g.DrawString(String.Format("{0:N0}", dsoma(i) / denom(i)), f, db, rp1, sf)
            Else
                g.DrawString(0, f, db, rp1, sf)
            End If
            g.DrawRectangle(p, Rectangle.Round(rp1))

            ' Cleared so the friction-angle pass starts from empty sums.
            dsoma(i) = 0
            denom(i) = 0
        Next

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 187, 232, 140))

        ' Applies the same gating as relative density, with the per-layer choice taken from
        ' gs_cpt_fi.
        For i = 0 To gs_numris - 1
            Select Case gs_cpt_fi(imis_z(i))
                Case FiCorrelCPT.caquot
                    If gs_cpt_fi_caquot And gs_riscpt_fi_caquot(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_fi_caquot(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case FiCorrelCPT.debeer
                    If gs_cpt_fi_debeer And gs_riscpt_fi_debeer(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_fi_debeer(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case FiCorrelCPT.durmitc
                    If gs_cpt_fi_durmit And gs_riscpt_fi_durmit(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_fi_durmit(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case FiCorrelCPT.kleven
                    If gs_cpt_fi_kleven And gs_riscpt_fi_kleven(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_fi_kleven(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case FiCorrelCPT.koppeyan
                    If gs_cpt_fi_koppej And gs_riscpt_fi_koppej(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_fi_koppej(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case FiCorrelCPT.nessun
                    dsoma(imis_z(i)) += 0

                Case FiCorrelCPT.robcam
                    If gs_cpt_fi_robcam And gs_riscpt_fi_robcam(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_fi_robcam(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case FiCorrelCPT.schmer
                    If gs_cpt_fi_schmert And gs_riscpt_fi_schmert(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_fi_schmert(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If
            End Select
        Next

        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(rfi_v.Left, rfi_v.Top + i * dy, rfi_v.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            If (dsoma(i) <> 0) And (denom(i) <> 0) Then
                ' Friction angle is shown as whole degrees.
                g.DrawString(String.Format("{0:N0}", dsoma(i) / denom(i)), f, db, rp1, sf)
            Else
                g.DrawString(0, f, db, rp1, sf)
            End If
            g.DrawRectangle(p, Rectangle.Round(rp1))

            dsoma(i) = 0
            denom(i) = 0
        Next

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 220, 243, 122))

        ' For the jamiol and bowles choices, a result contributes the midpoint of its min and max
        ' values, and only the min is tested for being positive. Example: Emin 20 and Emax 40
        ' contribute 30.
        For i = 0 To gs_numris - 1
            Select Case gs_cpt_e(imis_z(i))
                Case ECorrelCPT.jamiol
                    If gs_cpt_E_jamiol And gs_riscpt_Emin_jamiol(i) > 0 Then
                        dsoma(imis_z(i)) += (gs_riscpt_Emin_jamiol(i) + gs_riscpt_Emax_jamiol(i)) / 2
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case ECorrelCPT.nessun
                    dsoma(imis_z(i)) += 0

                Case ECorrelCPT.schmer
                    If gs_cpt_E_schmert And gs_riscpt_E_schmert(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_E_schmert(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case ECorrelCPT.debeer
                    If gs_cpt_E_debeer And gs_riscpt_E_debeer(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_E_debeer(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case ECorrelCPT.bowles
                    If gs_cpt_E_bowles And gs_riscpt_Emin_bowles(i) > 0 Then
                        dsoma(imis_z(i)) += (gs_riscpt_Emin_bowles(i) + gs_riscpt_Emax_bowles(i)) / 2
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

            End Select
        Next

        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(re_v.Left, re_v.Top + i * dy, re_v.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            If (dsoma(i) <> 0) And (denom(i) <> 0) Then
                ' Elastic-modulus means keep two decimals, unlike the whole-number columns around
                ' them.
                g.DrawString(String.Format("{0:N2}", dsoma(i) / denom(i)), f, db, rp1, sf)
            Else
                g.DrawString(0, f, db, rp1, sf)
            End If
            g.DrawRectangle(p, Rectangle.Round(rp1))

            dsoma(i) = 0
            denom(i) = 0
        Next

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 255, 102))

        For i = 0 To gs_numris - 1
            ' The shear-modulus choice comes from gs_cpt_g per layer; only imatom and mayrix
            ' contribute values.
            Select Case gs_cpt_g(imis_z(i))
                Case GCorrelCPT.imatom
                    If gs_cpt_G_imatom And gs_riscpt_G_imatom(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_G_imatom(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case GCorrelCPT.nessun
                    dsoma(imis_z(i)) += 0

                Case GCorrelCPT.mayrix
                    If gs_cpt_G_mayrix And gs_riscpt_G_mayrix(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_G_mayrix(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If
            End Select
        Next

        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(rg_v.Left, rg_v.Top + i * dy, rg_v.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            If (dsoma(i) <> 0) And (denom(i) <> 0) Then
                ' Shear modulus is shown as a whole number.
                g.DrawString(String.Format("{0:N0}", dsoma(i) / denom(i)), f, db, rp1, sf)
            Else
                g.DrawString(0, f, db, rp1, sf)
            End If
            g.DrawRectangle(p, Rectangle.Round(rp1))

            dsoma(i) = 0
            denom(i) = 0
        Next

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 231, 110))

        ' The levbal and racagi choices contribute the min/max midpoint, gated on the min being
        ' positive, while lumeid uses its single value. racagi reads the agi77 arrays and flag.
        For i = 0 To gs_numris - 1
            Select Case gs_cpt_su(imis_z(i))
                Case SuCorrelCPT.levbal
                    If gs_cpt_Su_levbal And gs_riscpt_Sumin_levbal(i) > 0 Then
                        dsoma(imis_z(i)) += (gs_riscpt_Sumin_levbal(i) + gs_riscpt_Sumax_levbal(i)) / 2
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case SuCorrelCPT.nessun
                    dsoma(imis_z(i)) += 0

                Case SuCorrelCPT.racagi
                    If gs_cpt_su_agi77 And gs_riscpt_Sumin_agi77(i) > 0 Then
                        dsoma(imis_z(i)) += (gs_riscpt_Sumin_agi77(i) + gs_riscpt_Sumax_agi77(i)) / 2
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case SuCorrelCPT.lumeid
                    If gs_cpt_su_lumeid And gs_riscpt_Su_lumeid(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_Su_lumeid(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If
            End Select
        Next

        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(rsu_v.Left, rsu_v.Top + i * dy, rsu_v.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            If (dsoma(i) <> 0) And (denom(i) <> 0) Then
                ' Undrained strength keeps three decimals. Example: midpoints 0.05 and 0.08 in one
                ' layer average to 0.065.
                g.DrawString(String.Format("{0:N3}", dsoma(i) / denom(i)), f, db, rp1, sf)
            Else
                g.DrawString(0, f, db, rp1, sf)
            End If
            g.DrawRectangle(p, Rectangle.Round(rp1))

            dsoma(i) = 0
            denom(i) = 0
        Next

        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 200, 120))

        ' The confined-modulus choice comes from gs_cpt_m; lumchr and mitgar contribute, and
        ' nessun leaves the layer at 0.
        For i = 0 To gs_numris - 1
            Select Case gs_cpt_m(imis_z(i))
                Case MCorrelCPT.lumchr
                    If gs_cpt_M_lumnchri And gs_riscpt_M_lumnchri(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_M_lumnchri(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case MCorrelCPT.mitgar
                    If gs_cpt_M_mitgard And gs_riscpt_M_mitgard(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_M_mitgard(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case MCorrelCPT.nessun
                    dsoma(imis_z(i)) += 0
            End Select
        Next

        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(rm_v.Left, rm_v.Top + i * dy, rm_v.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            If (dsoma(i) <> 0) And (denom(i) <> 0) Then
                g.DrawString(String.Format("{0:N0}", dsoma(i) / denom(i)), f, db, rp1, sf)
            Else
                g.DrawString(0, f, db, rp1, sf)
            End If
            g.DrawRectangle(p, Rectangle.Round(rp1))

            dsoma(i) = 0
            denom(i) = 0
        Next
        ReDim dmux(gs_numris)
        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 162, 135))

        For i = 0 To gs_numris - 1
            ' The OCR choice comes from gs_cpt_ocr; mayhol or sully values feed the layer, and the
            ' means are shown as whole numbers below.
            Select Case gs_cpt_ocr(imis_z(i))
                Case OCRCorrelCPT.mayhol
                    If gs_cpt_ocr_mayhol And gs_riscpt_ocr_mayhol(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_ocr_mayhol(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case OCRCorrelCPT.nessun
                    dsoma(imis_z(i)) += 0

                Case OCRCorrelCPT.sully
                    If gs_cpt_ocr_sully And gs_riscpt_ocr_sully(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_ocr_sully(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If
            End Select
        Next

        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(rs0_v.Left, rs0_v.Top + i * dy, rs0_v.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            If (dsoma(i) <> 0) And (denom(i) <> 0) Then
                g.DrawString(String.Format("{0:N0}", dsoma(i) / denom(i)), f, db, rp1, sf)
            Else
                g.DrawString(0, f, db, rp1, sf)
            End If
            g.DrawRectangle(p, Rectangle.Round(rp1))

            dsoma(i) = 0
            denom(i) = 0
        Next
        ReDim dsux(gs_numris)
        b.Dispose()
        b = New SolidBrush(Color.FromArgb(255, 255, 145, 169))
        For i = 0 To gs_numris - 1
            ' For K0, only the kulmay choice contributes; a layer set to nessun shows 0.
            Select Case gs_cpt_k0(imis_z(i))
                Case KoCorrelCPT.kulmay
                    If gs_cpt_k0_kulmay And gs_riscpt_k0_kulmay(i) > 0 Then
                        dsoma(imis_z(i)) += gs_riscpt_k0_kulmay(i)
                        denom(imis_z(i)) += 1
                    Else
                        dsoma(imis_z(i)) += 0
                    End If

                Case KoCorrelCPT.nessun
                    dsoma(imis_z(i)) += 0
            End Select
        Next

        For i = 0 To gs_nrostr - 1
            rp1 = New RectangleF(rko_v.Left, rko_v.Top + i * dy, rko_v.Width, dy)
            If i Mod 2 <> 0 Then
                g.FillRectangle(b, rp1)
            End If
            If (dsoma(i) <> 0) And (denom(i) <> 0) Then
                ' K0 keeps two decimals. Example: 0.48 and 0.52 in one layer give 0.50.
                g.DrawString(String.Format("{0:N2}", dsoma(i) / denom(i)), f, db, rp1, sf)
            Else
                g.DrawString(0, f, db, rp1, sf)
            End If
            g.DrawRectangle(p, Rectangle.Round(rp1))

            dsoma(i) = 0
            denom(i) = 0
        Next

        ' Disposes the brushes, pens, font and format created here; the caller's Graphics is left
        ' open.
        db.Dispose()
        n.Dispose()
        p.Dispose()
        f.Dispose()
        b.Dispose()
        sf.Dispose()
    End Sub
End Class

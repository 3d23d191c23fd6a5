' Draws two CPT result tables with GDI+ into a caller-given rectangle: one for undrained shear
' strength and one for OCR. Both methods read shared module-level results rather than parameters:
' gs_numris readings, their depths gs_risz, the per-method flag and value arrays, gs_nrostr
' layers, and the unit label and factor. Each one lays out a title band and a caption row, then
' either writes a "not computed" message and exits, or fills the columns one by one with a row per
' reading. Last, it walks the readings in order and groups consecutive rows that StratoQuota puts
' in the same layer, drawing one merged cell per layer with the mean of that layer's positive
' values. The result arrays must hold at least gs_numris entries before either method is called.
Partial Public Class RiepilogoCpt
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Renders the undrained-strength table into rf on g. It has seven columns: depth, qc, Levadoux
    ''' e Baligh, AGI, Lumne e Eide, mean and layer mean. Every GDI+ object it creates is disposed
    ''' on both exit paths.
    ''' </summary>
    Private Sub DisegnaSu(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim sb As Brush
        Dim db As Brush
        Dim maxh As Integer
        Dim deltay As Integer
        Dim gapy As Integer
        ' With no results, there are no rows to size, so the header takes a third of the height
        ' and deltay stays 0. Otherwise the header and caption bands are fixed at 100 px.
        If gs_numris <= 0 Then
            maxh = CInt(rf.Height / 3)
            gapy = 0
            deltay = 0
        Else
            maxh = 100
            gapy = CInt(maxh / 10)  'gap superiore
            ' The space left after the two 100 px bands and three 10 px gaps is split evenly among
            ' the readings and truncated. For example, rf.Height 830 and 20 readings give (830 -
            ' 200 - 30) / 20 = 30 px per row. Any leftover pixels stay empty at the bottom.
            deltay = Math.Floor((rf.Height - (2 * maxh) - (3 * gapy)) / gs_numris)
        End If

        db = New SolidBrush(Color.DarkBlue)
        Dim pd As Pen = New Pen(Color.DarkBlue)


        'intestazione
        Dim r1 As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - (2 * gapy), maxh)  'titolo
        ' The depth column gets an eighth of the title width, and each of the next five gets a
        ' sixth of the rest, rounded. With r1.Width 800 that is 100 px, then 117 px each.
        Dim rcaph As Rectangle = New Rectangle(r1.X, r1.Bottom + 10, CInt(r1.Width / 8), maxh)  'altezza
        Dim rcapqc As Rectangle = New Rectangle(rcaph.Right, rcaph.Top, CInt((r1.Width - rcaph.Width) / 6), rcaph.Height) 'qc 
        Dim rcapLB As Rectangle = New Rectangle(rcapqc.Right, rcaph.Top, CInt((r1.Width - rcaph.Width) / 6), rcaph.Height) 'levadoux baligh
        Dim rcapAGI77 As Rectangle = New Rectangle(rcapLB.Right, rcaph.Top, CInt((r1.Width - rcaph.Width) / 6), rcaph.Height) ' raccomandazioni agi
        Dim rcapLE As Rectangle = New Rectangle(rcapAGI77.Right, rcaph.Top, CInt((r1.Width - rcaph.Width) / 6), rcaph.Height) 'lume eid
        Dim rcapMED As Rectangle = New Rectangle(rcapLE.Right, rcaph.Top, CInt((r1.Width - rcaph.Width) / 6), rcaph.Height) 'media
        ' The last column takes whatever is left up to r1.Right, so rounding never pushes it past
        ' the title edge. With the numbers above it is 800 - 100 - 585 = 115 px.
        Dim rCapMedSt As Rectangle = New Rectangle(rcapMED.Right, rcaph.Top, r1.Right - rcapMED.Right, rcaph.Height) 'media strato

        'caselle
        Dim rh As Rectangle = New Rectangle(rcaph.X, rcaph.Bottom, rcaph.Width, rf.Bottom - gapy - rcaph.Bottom) 'rettangolo per altezza
        ' The body rectangles give each column's left edge, width and top. Rows are laid out from
        ' Top in deltay steps, not by these heights.
        Dim rqc As Rectangle = New Rectangle(rcapqc.X, rcapqc.Bottom, rcapqc.Width, rf.Bottom - gapy - rcapqc.Bottom) ' qc
        Dim rLB As Rectangle = New Rectangle(rcapLB.X, rcapLB.Bottom, rcapLB.Width, rf.Bottom - gapy - rcapLB.Bottom) ' levadoux baligh
        Dim rAGI77 As Rectangle = New Rectangle(rcapAGI77.X, rcapAGI77.Bottom, rcapAGI77.Width, rf.Bottom - gapy - rcapAGI77.Bottom) ' raccomandazioni agi
        Dim rlumeid As Rectangle = New Rectangle(rcapLE.X, rcapLE.Bottom, rcapLE.Width, rf.Bottom - gapy - rcapLE.Bottom) 'rettangolo lume e eide
        Dim rmed As Rectangle = New Rectangle(rcapMED.X, rcapMED.Bottom, rcapMED.Width, rf.Bottom - gapy - rcapMED.Bottom) 'rettangolo media
        Dim rmedStr As Rectangle = New Rectangle(rCapMedSt.X, rCapMedSt.Bottom, rCapMedSt.Width, rf.Bottom - gapy - rCapMedSt.Bottom) 'rettangolo media strato
        'formato stringa
        Dim formato As New StringFormat(StringFormatFlags.LineLimit)
        Dim pc As Pen = New Pen(Color.Black, 1)

        ' The title band is shaded diagonally from light blue at the top-left to white. The brush
        ' is disposed right after the fill, because sb is reused for the column colours.
        sb = New Drawing2D.LinearGradientBrush(r1, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)

        g.FillRectangle(sb, r1)

        sb.Dispose()

        ' The title font scales with the band height: 100 / 4.5 gives about 22 px.
        ' GraphicsUnit.Pixel keeps this independent of the device DPI.
        Dim f As Font = New Font("Times new roman", r1.Height / 4.5, FontStyle.Regular, GraphicsUnit.Pixel)
        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Center
        Dim rtitolo As RectangleF = New RectangleF(r1.X, r1.Y, r1.Width, r1.Height)
        ' The unit label in umis_tens_scritta is appended, so the title names the unit the
        ' strength values are shown in.
        g.DrawString("Risultati Resistenza non Drenata per la prova C.P.T. " & umis_tens_scritta, f, db, rtitolo, formato)
        f.Dispose()
        g.DrawRectangle(pc, r1)

        ' The caption font is a sixth-and-a-half of the caption height, about 15 px at 100 px.
        ' This font is reused for the demo mark and the "not computed" message.
        f = New Font("Times new roman", rcaph.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pc.Dispose()
        pc = New Pen(Color.Black, 1)
        ' The demo mark goes in the same title rectangle but is aligned to its bottom edge, so it
        ' sits under the centred title.
        If g_dp.DemoAttiva Then
            formato.Alignment = StringAlignment.Center
            formato.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", f, Brushes.Red, rtitolo, formato)
        End If

        'con valori fissi
        formato.Alignment = StringAlignment.Center
        ' Centring is set again because the demo branch may have left LineAlignment at Far.
        formato.LineAlignment = StringAlignment.Center
        Dim rcaphf As RectangleF = New RectangleF(rcaph.X, rcaph.Y, rcaph.Width, rcaph.Height) 'altezza
        g.DrawString("Quote", f, db, rcaphf, formato)
        g.DrawRectangle(pc, rcaph)

        Dim rqcf As RectangleF = New RectangleF(rcapqc.X, rcapqc.Y, rcapqc.Width, rcapqc.Height) ' qc
        g.DrawString("qc " & umis_tens_scritta, f, db, rqcf, formato)
        g.DrawRectangle(pc, rcapqc)

        Dim rLBf As RectangleF = New RectangleF(rcapLB.X, rcapLB.Y, rcapLB.Width, rcapLB.Height) ' levadoux e baligh
        g.DrawString("Levadoux e Baligh", f, db, rLBf, formato)
        g.DrawRectangle(pc, rcapLB)

        Dim rAGI77f As RectangleF = New RectangleF(rcapAGI77.X, rcapAGI77.Y, rcapAGI77.Width, rcapAGI77.Height) 'AGI 77 
        g.DrawString("Raccomandazioni AGI", f, db, rAGI77f, formato)
        g.DrawRectangle(pc, rcapAGI77)

        Dim rlumeidf As RectangleF = New RectangleF(rcapLE.X, rcapLE.Y, rcapLE.Width, rcapLE.Height) 'lume e eide
        g.DrawString("Lumne e Eide", f, db, rlumeidf, formato)
        g.DrawRectangle(pc, rcapLE)

        Dim rmedf As RectangleF = New RectangleF(rcapMED.X, rcapMED.Y, rcapMED.Width, rcapMED.Height) 'media 
        g.DrawString("Media", f, db, rmedf, formato)
        g.DrawRectangle(pc, rcapMED)

        Dim rmedStrf As RectangleF = New RectangleF(rCapMedSt.X, rCapMedSt.Y, rCapMedSt.Width, rCapMedSt.Height) 'media strato
        g.DrawString("Media strato", f, db, rmedStrf, formato)
        g.DrawRectangle(pc, rCapMedSt)

        ' Without results, only the headers and a red message are drawn. The message box is a
        ' fixed 200 px high and as wide as the title, just under the captions.
        If gs_numris <= 0 Then

            Dim rrect As RectangleF = New RectangleF(rcaph.X, rcaph.Bottom, r1.Width, 200)

            g.DrawString("Calcoli non eseguiti", f, Brushes.Red, rrect, formato)
            g.DrawRectangle(pc, Rectangle.Round(rrect))
            ' Exit Sub skips the shared cleanup at the end of the method, so the same objects are
            ' disposed here first.
            db.Dispose()
            pd.Dispose()
            pc.Dispose()
            f.Dispose()
            formato.Dispose()
            Exit Sub
        Else
            f.Dispose()
            ' Row text uses a fixed 15 px font whatever the row height, so very short rows may
            ' clip text, since LineLimit drops lines that do not fit.
            f = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)


            'riempie
            sb = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
            Dim i As Integer
            formato.Alignment = StringAlignment.Center
            formato.LineAlignment = StringAlignment.Center
            'quota
            For i = 0 To gs_numris - 1
                ' Row i starts i * deltay below the body top. Every column uses this same formula,
                ' so cells line up across the table.
                Dim rrect As RectangleF = New RectangleF(rh.Left, rh.Top + (i * deltay), rh.Width, deltay) 'rettangolo per altezza
                ' Only odd rows (1, 3, 5 …) are filled, which gives alternate stripes. The text
                ' and border are drawn after the fill so they stay on top.
                If (i Mod 2) <> 0 Then
                    'disegna altezza
                    g.FillRectangle(sb, rrect)
                End If
                g.DrawString(String.Format("{0:N3}", gs_risz(i)), f, db, rrect, formato)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
            Next

            'qc
            Dim qcmpa(gs_numris) As Double
            ' VB arrays declared with (gs_numris) have gs_numris + 1 slots, so indices 0 to
            ' gs_numris - 1 all fit.
            Dim qcquota(gs_numris) As Double

            sb.Dispose()
            sb = New SolidBrush(Color.FromArgb(255, 255, 186, 166))

            'controllo 2
            For i = 0 To gs_numris - 1
                Dim rrect As RectangleF = New RectangleF(rqc.Left, rqc.Top + (i * deltay), rqc.Width, deltay) 'rettangolo per qc
                If (i Mod 2) <> 0 Then
                    g.FillRectangle(sb, rrect)
                End If

                ' qc is looked up for each reading's depth, and qcmpa(i) is read right after this
                ' call.
                ModuleCPT.CalcQcQuota(gs_risz(i), qcmpa(i), qcquota(i))
                ' qc is held in MPa and multiplied by umis_tens_moltMPa so it matches the unit
                ' named in the caption.
                g.DrawString(String.Format("{0:N3}", qcmpa(i) * umis_tens_moltMPa), f, db, rrect, formato)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
            Next

            Dim colore As Integer
            Dim nsomma As Integer

            ' When this method is off, the column gets one bordered rectangle spanning all rows
            ' instead of per-row cells.
            If gs_cpt_Su_levbal Then 'lev bal
                sb.Dispose()
                sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    Dim rrect As RectangleF = New RectangleF(rLB.Left, rLB.Top + (i * deltay), rLB.Width, deltay)
                    If (i Mod 2) <> 0 Then
                        g.FillRectangle(sb, rrect)
                    End If
                    ' Different min and max values are shown as a range: 0.045 and 0.060 give
                    ' "0.045 ÷ 0.060". Equal values show a single number.
                    If gs_riscpt_Sumin_levbal(i) <> gs_riscpt_Sumax_levbal(i) Then
                        g.DrawString(String.Format("{0:N3} ÷ {1:N3}", gs_riscpt_Sumin_levbal(i), gs_riscpt_Sumax_levbal(i)), f, db, rrect, formato)
                    Else
                        g.DrawString(String.Format("{0:N3}", gs_riscpt_Sumin_levbal(i)), f, db, rrect, formato)
                    End If
                    g.DrawRectangle(pc, Rectangle.Round(rrect))
                Next
            Else 'levbal
                ' The placeholder is deltay * gs_numris tall, the same height the per-row cells
                ' would cover.
                Dim rrect As RectangleF = New RectangleF(rLB.Left, rLB.Top, rLB.Width, deltay * gs_numris)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rrect), g)
            End If
            ' The AGI column follows the same rules as the Levadoux e Baligh column: a range when
            ' min and max differ, and a spanning placeholder when the flag is off.
            If gs_cpt_su_agi77 Then 'raccomandazioni agi


                sb.Dispose()
                sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    Dim rrect As RectangleF = New RectangleF(rAGI77.Left, rAGI77.Top + (i * deltay), rAGI77.Width, deltay)
                    If (i Mod 2) <> 0 Then
                        g.FillRectangle(sb, rrect)
                    End If
                    If (gs_riscpt_Sumin_agi77(i) <> gs_riscpt_Sumax_agi77(i)) Then
                        g.DrawString(String.Format("{0:N3} ÷ {1:N3}", gs_riscpt_Sumin_agi77(i), gs_riscpt_Sumax_agi77(i)), f, db, rrect, formato)
                    Else
                        g.DrawString(String.Format("{0:N3}", gs_riscpt_Sumin_agi77(i)), f, db, rrect, formato)
                    End If
                    g.DrawRectangle(pc, Rectangle.Round(rrect))
                Next
            Else
                Dim rrect As RectangleF = New RectangleF(rAGI77.Left, rAGI77.Top, rAGI77.Width, deltay * gs_numris)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rrect), g)
            End If

            'lume eide
            If gs_cpt_su_lumeid Then 'con lume e eide
                ' Each enabled column recreates the pale blue brush, because the previous block
                ' may have left sb as another colour or already disposed.
                sb.Dispose()
                sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    Dim rrect As RectangleF = New RectangleF(rlumeid.Left, rlumeid.Top + (i * deltay), rlumeid.Width, deltay)
                    If (i Mod 2) <> 0 Then
                        g.FillRectangle(sb, rrect)
                    End If

                    ' This method yields one value per reading, so no range case is needed here.
                    g.DrawString(String.Format("{0:N3}", gs_riscpt_Su_lumeid(i)), f, db, rrect, formato)


                    g.DrawRectangle(pc, Rectangle.Round(rrect))
                Next
            Else 'senza lume e eide
                Dim rrect As RectangleF = New RectangleF(rlumeid.Left, rlumeid.Top, rlumeid.Width, deltay * gs_numris)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rrect), g)
            End If


            'media
            sb.Dispose()
            sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))

            ' The mean column is drawn with no flag check, so its values are always shown when
            ' results exist.
            For i = 0 To gs_numris - 1
                Dim rrect As RectangleF = New RectangleF(rmed.Left, rmed.Top + (i * deltay), rmed.Width, deltay)
                If (i Mod 2) <> 0 Then
                    g.FillRectangle(sb, rrect)
                End If

                g.DrawString(String.Format("{0:N3}", gs_riscpt_Su_medio(i)), f, db, rrect, formato)

                g.DrawRectangle(pc, Rectangle.Round(rrect))
            Next

            'media strato
            Dim nvstr(gs_nrostr) As Integer 'strato considerato
            ' nvstr counts only readings with a positive mean and is the divisor of the average.
            ' nstr counts every reading in the layer and sets the merged cell's height in rows.
            Dim nstr(gs_nrostr) As Integer 'Scompare 
            Dim stratoz(gs_numris) As Double
            ' These arrays are indexed by the layer number StratoQuota returns, so that number
            ' must lie between 0 and gs_nrostr.
            Dim mediastra(gs_nrostr) As Double

            ' nsomma counts the rows already covered by drawn layer cells and starts at zero.
            For i = 0 To gs_nrostr - 1
                mediastra(i) = 0
                nvstr(i) = 0
                nstr(i) = 0
                nsomma = 0
            Next

            sb.Dispose()
            ' The salmon brush tints layer cells, not rows.
            sb = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
            'metto lo strato della quota inzio
            For i = 0 To gs_numris - 1
                ' stratoz holds each reading's layer number. colore holds the number of the layer
                ' being summed.
                stratoz(i) = StratoQuota(gs_risz(i))

                ' The first reading is booked under the layer index StratoQuota returns for it.
                ' The first layer change is then detected against that index.
                If i = 0 Then
                    colore = stratoz(i)
                    ' Zero or negative means are left out of the sum and the divisor, but the row
                    ' still counts toward the cell height through nstr.
                    If gs_riscpt_Su_medio(i) > 0 Then
                        mediastra(colore) = mediastra(colore) + gs_riscpt_Su_medio(i)
                        nvstr(colore) = nvstr(colore) + 1
                    End If
                    nstr(colore) = nstr(colore) + 1
                Else

                    ' Layers change here. For five readings in layers 0, 0, 0, 1, 1, rows 0 to 2
                    ' build layer 0 with nstr(0) = 3. At i = 3 the layer changes, nsomma becomes 3
                    ' and the cell for rows 0 to 2 is drawn before the layer switches to 1.
                    If stratoz(i) <> colore Then
                        'errato quota iniziale con rielevato
                        nsomma = nsomma + nstr(colore)

                        ' The cell starts at the first row of the finished layer, which is nsomma
                        ' minus its own row count, and spans nstr rows. In the example, top = (3 -
                        ' 3) * deltay and height = 3 * deltay.
                        Dim rrect2 As RectangleF = New RectangleF(rmedStr.Left, rmedStr.Top + ((nsomma - nstr(colore)) * deltay), rmedStr.Width, deltay * nstr(colore))
                        ' Tinting depends on the parity of the layer number, not the row. Layers
                        ' with consecutive numbers therefore alternate shading whatever their
                        ' size.
                        If (colore Mod 2) <> 0 Then
                            'disegna altezza
                            g.FillRectangle(sb, rrect2)
                        End If
                        ' Only positive values are ever added to mediastra, so a non-zero sum
                        ' means nvstr is at least 1 and the division is defined.
                        If mediastra(colore) <> 0 Then

                            g.DrawString(String.Format("{0:N3}", mediastra(colore) / nvstr(colore)), f, db, rrect2, formato)
                        Else
                            ' A layer with no positive values shows 0 instead of an average.
                            g.DrawString(0, f, db, rrect2, formato)
                        End If
                        g.DrawRectangle(pc, Rectangle.Round(rrect2))

                        ' The switch happens after the old layer is drawn. The current row is then
                        ' added to the new layer in the lines below.
                        colore = stratoz(i)
                        
                    End If

                    If gs_riscpt_Su_medio(i) > 0 Then
                        mediastra(colore) = mediastra(colore) + gs_riscpt_Su_medio(i)
                        nvstr(colore) = nvstr(colore) + 1
                    End If
                    nstr(colore) = nstr(colore) + 1
                End If
                    ' The block for the last layer is drawn after the row is counted, for the first
                    ' row too, so a single reading also gets its layer cell. In the example above,
                    ' at i = 4 nsomma becomes 5 and the block covers rows 3 and 4.
                    If i = gs_numris - 1 Then

                        'ultimo
                        'errato quota iniziale con rielevato
                        nsomma = nsomma + nstr(colore)

                        ' This uses the same placement formula as on a layer change. Because
                        ' nsomma already includes the last layer, the cell ends on the last row.
                        Dim rrect2 As RectangleF = New RectangleF(rmedStr.Left, rmedStr.Top + ((nsomma - nstr(colore)) * deltay), rmedStr.Width, deltay * nstr(colore))
                        If (colore Mod 2) <> 0 Then
                            'disegna altezza
                            g.FillRectangle(sb, rrect2)
                        End If
                        If mediastra(colore) <> 0 Then

                            g.DrawString(String.Format("{0:N3}", mediastra(colore) / nvstr(colore)), f, db, rrect2, formato)
                        Else
                            g.DrawString(0, f, db, rrect2, formato)
                        End If
                        g.DrawRectangle(pc, Rectangle.Round(rrect2))
                    End If


            Next
            ' This disposes the last layer brush. db, pd, pc, f and formato are released below, on
            ' the normal exit path.
            sb.Dispose()
        End If

        ' These objects were created at the start of the method and are disposed here, once
        ' rendering is complete.
        db.Dispose()
        pd.Dispose()
        pc.Dispose()
        f.Dispose()
        formato.Dispose()

    End Sub
    ''' <summary>
    ''' Renders the OCR table: depth, qc, Sully, Mayne &amp; Holts, mean and layer mean. It uses the
    ''' same vertical layout and layer grouping as DisegnaSu, with one fewer column and fewer
    ''' decimals.
    ''' </summary>
    Private Sub Disegnaocr(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim sb As Brush
        Dim db As Brush
        Dim maxh As Integer
        Dim deltay As Integer
        Dim gapy As Integer
        If gs_numris <= 0 Then
            maxh = CInt(rf.Height / 3)
            gapy = 0
            deltay = 0
        Else
            maxh = 100
            ' The vertical sizing is the same as in DisegnaSu. For example, rf.Height 830 and 20
            ' readings give 30 px rows.
            gapy = CInt(maxh / 10)  'gap superiore
            deltay = Math.Floor((rf.Height - (2 * maxh) - (3 * gapy)) / gs_numris)
        End If

        db = New SolidBrush(Color.DarkBlue)
        Dim pd As Pen = New Pen(Color.DarkBlue)

        'intestazione
        Dim r1 As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - (2 * gapy), maxh)  'titolo
        ' With one fewer column, depth takes a seventh and each of the next four a fifth of the
        ' rest. With r1.Width 800 that is 114 px, then 137 px each.
        Dim rcaph As Rectangle = New Rectangle(r1.X, r1.Bottom + 10, CInt(r1.Width / 7), maxh)  'altezza
        Dim rcapqc As Rectangle = New Rectangle(rcaph.Right, rcaph.Top, CInt((r1.Width - rcaph.Width) / 5), rcaph.Height) 'qc 
        Dim rcapsully As Rectangle = New Rectangle(rcapqc.Right, rcaph.Top, CInt((r1.Width - rcaph.Width) / 5), rcaph.Height) 'sully
        Dim rCapMay As Rectangle = New Rectangle(rcapsully.Right, rcaph.Top, CInt((r1.Width - rcaph.Width) / 5), rcaph.Height) ' mayne
        Dim rcapmedio As Rectangle = New Rectangle(rCapMay.Right, rcaph.Top, CInt((r1.Width - rcaph.Width) / 5), rcaph.Height) 'media

        ' The last column again takes the remainder: 800 - 114 - 548 = 138 px with the numbers
        ' above.
        Dim rCapMedSt As Rectangle = New Rectangle(rcapmedio.Right, rcaph.Top, r1.Right - rcapmedio.Right, rcaph.Height) 'media strato

        'caselle
        Dim rh As Rectangle = New Rectangle(rcaph.X, rcaph.Bottom, rcaph.Width, rf.Bottom - gapy - rcaph.Bottom) 'rettangolo per altezza
        Dim rqc As Rectangle = New Rectangle(rcapqc.X, rcapqc.Bottom, rcapqc.Width, rf.Bottom - gapy - rcapqc.Bottom) ' qc
        Dim rsully As Rectangle = New Rectangle(rcapsully.X, rcapsully.Bottom, rcapsully.Width, rf.Bottom - gapy - rcapsully.Bottom) ' Sully
        Dim rmay As Rectangle = New Rectangle(rCapMay.X, rCapMay.Bottom, rCapMay.Width, rf.Bottom - gapy - rCapMay.Bottom) ' mayne
        Dim rmed As Rectangle = New Rectangle(rcapmedio.X, rcapmedio.Bottom, rcapmedio.Width, rf.Bottom - gapy - rcapmedio.Bottom) 'media
        Dim rmedStr As Rectangle = New Rectangle(rCapMedSt.X, rCapMedSt.Bottom, rCapMedSt.Width, rf.Bottom - gapy - rCapMedSt.Bottom) 'media strato
        'formato stringa
        Dim formato As New StringFormat(StringFormatFlags.LineLimit)
        Dim pc As Pen = New Pen(Color.Black, 1)


        sb = New Drawing2D.LinearGradientBrush(r1, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)

        g.FillRectangle(sb, r1)

        sb.Dispose()

        Dim f As Font = New Font("Times new roman", r1.Height / 4.5, FontStyle.Regular, GraphicsUnit.Pixel)
        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Center
        Dim rtitolo As RectangleF = New RectangleF(r1.X, r1.Y, r1.Width, r1.Height)
        ' OCR has no unit, so the title ends in "[-]" instead of the unit label.
        g.DrawString("Risultati OCR per la prova C.P.T. [-]", f, db, rtitolo, formato)
        f.Dispose()
        g.DrawRectangle(pc, r1)

        ' The caption font is a seventh of the caption height, slightly smaller than in DisegnaSu.
        f = New Font("Times new roman", rcaph.Height / 7, FontStyle.Regular, GraphicsUnit.Pixel)
        pc.Dispose()
        pc = New Pen(Color.Black, 1)
        ' The demo mark is placed under the title as in DisegnaSu. Centring is set again just
        ' below.
        If g_dp.DemoAttiva Then
            formato.Alignment = StringAlignment.Center
            formato.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", f, Brushes.Red, rtitolo, formato)
        End If

        'con valori fissi
        formato.Alignment = StringAlignment.Center
        formato.LineAlignment = StringAlignment.Center
        Dim rcaphf As RectangleF = New RectangleF(rcaph.X, rcaph.Y, rcaph.Width, rcaph.Height) 'altezza
        g.DrawString("Quote", f, db, rcaphf, formato)
        g.DrawRectangle(pc, rcaph)

        Dim rqcf As RectangleF = New RectangleF(rcapqc.X, rcapqc.Y, rcapqc.Width, rcapqc.Height) ' qc
        g.DrawString("qc " & umis_tens_scritta, f, db, rqcf, formato)
        g.DrawRectangle(pc, rcapqc)

        Dim rsullyf As RectangleF = New RectangleF(rcapsully.X, rcapsully.Y, rcapsully.Width, rcapsully.Height) 'sully
        g.DrawString("Sully", f, db, rsullyf, formato)
        g.DrawRectangle(pc, rcapsully)

        Dim rMayf As RectangleF = New RectangleF(rCapMay.X, rCapMay.Y, rCapMay.Width, rCapMay.Height) 'mayne e holts
        g.DrawString("Mayne & Holts", f, db, rMayf, formato)
        g.DrawRectangle(pc, rCapMay)

        Dim rmedf As RectangleF = New RectangleF(rcapmedio.X, rcapmedio.Y, rcapmedio.Width, rcapmedio.Height) 'media 
        g.DrawString("Media", f, db, rmedf, formato)
        g.DrawRectangle(pc, rcapmedio)

        Dim rmedStrf As RectangleF = New RectangleF(rCapMedSt.X, rCapMedSt.Y, rCapMedSt.Width, rCapMedSt.Height) 'media strato
        g.DrawString("Media strato", f, db, rmedStrf, formato)
        g.DrawRectangle(pc, rCapMedSt)

        ' Without results, only the headers and a message are drawn, and everything is disposed
        ' before the early exit.
        If gs_numris <= 0 Then

            Dim rrect As RectangleF = New RectangleF(rcaph.X, rcaph.Bottom, r1.Width, 200)

            g.DrawString("Calcoli non eseguiti", f, Brushes.Red, rrect, formato)
            g.DrawRectangle(pc, Rectangle.Round(rrect))
            db.Dispose()
            pd.Dispose()
            pc.Dispose()
            f.Dispose()
            formato.Dispose()
            Exit Sub
        Else

            f.Dispose()
            ' Rows use the same fixed 15 px font as the strength table.
            f = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
            'riempie
            sb = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
            Dim i As Integer
            formato.Alignment = StringAlignment.Center
            formato.LineAlignment = StringAlignment.Center

            'quota
            For i = 0 To gs_numris - 1
                Dim rrect As RectangleF = New RectangleF(rh.Left, rh.Top + (i * deltay), rh.Width, deltay) 'rettangolo per altezza
                If (i Mod 2) <> 0 Then
                    'disegna altezza
                    g.FillRectangle(sb, rrect)
                End If
                ' Depths and qc use two decimals here, against three in the strength table.
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, db, rrect, formato)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
            Next

            'qc
            Dim qcmpa(gs_numris) As Double
            Dim qcquota(gs_numris) As Double

            sb.Dispose()
            sb = New SolidBrush(Color.FromArgb(255, 255, 186, 166))

            'controllo 2
            For i = 0 To gs_numris - 1
                Dim rrect As RectangleF = New RectangleF(rqc.Left, rqc.Top + (i * deltay), rqc.Width, deltay) 'rettangolo per qc
                If (i Mod 2) <> 0 Then
                    g.FillRectangle(sb, rrect)
                End If

                ' qc is looked up per depth and scaled by the unit factor, as in DisegnaSu.
                ModuleCPT.CalcQcQuota(gs_risz(i), qcmpa(i), qcquota(i))
                g.DrawString(String.Format("{0:N2}", qcmpa(i) * umis_tens_moltMPa), f, db, rrect, formato)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
            Next

            Dim colore As Integer
            Dim nsomma As Integer

            ' When Sully is off, its column is a single spanning placeholder.
            If gs_cpt_ocr_sully Then 'sully
                sb.Dispose()
                sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    Dim rrect As RectangleF = New RectangleF(rsully.Left, rsully.Top + (i * deltay), rsully.Width, deltay) 'rettangolo per ocr
                    If (i Mod 2) <> 0 Then
                        g.FillRectangle(sb, rrect)
                    End If
                    ' OCR values use one decimal.
                    g.DrawString(String.Format("{0:N1}", gs_riscpt_ocr_sully(i)), f, db, rrect, formato)
                    g.DrawRectangle(pc, Rectangle.Round(rrect))
                Next
            Else 'non calcolato
                Dim rrect As RectangleF = New RectangleF(rsully.Left, rsully.Top, rsully.Width, deltay * gs_numris)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rrect), g)
            End If
            ' The Mayne & Holts column uses the same per-row or placeholder logic as Sully, keyed
            ' to its own flag.
            If gs_cpt_ocr_mayhol Then 'mayne e holts
                sb.Dispose()
                sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    Dim rrect As RectangleF = New RectangleF(rMay.Left, rMay.Top + (i * deltay), rMay.Width, deltay) 'rettangolo per ocr
                    If (i Mod 2) <> 0 Then
                        g.FillRectangle(sb, rrect)
                    End If
                    g.DrawString(String.Format("{0:N1}", gs_riscpt_ocr_mayhol(i)), f, db, rrect, formato)
                    g.DrawRectangle(pc, Rectangle.Round(rrect))
                Next
            Else 'non calcolato
                Dim rrect As RectangleF = New RectangleF(rMay.Left, rMay.Top, rMay.Width, deltay * gs_numris)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rrect), g)
            End If

            ' The mean and layer-mean columns are filled only if at least one OCR method ran. If
            ' neither did, both get placeholders below.
            If gs_cpt_ocr_sully Or gs_cpt_ocr_mayhol Then 'almeno uno e' in grafico
                'media
                sb.Dispose()
                sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))

                For i = 0 To gs_numris - 1
                    Dim rrect As RectangleF = New RectangleF(rmed.Left, rmed.Top + (i * deltay), rmed.Width, deltay) 'rettangolo per media
                    If (i Mod 2) <> 0 Then
                        g.FillRectangle(sb, rrect)
                    End If
                    g.DrawString(String.Format("{0:N1}", gs_riscpt_ocr_medio(i)), f, db, rrect, formato)
                    g.DrawRectangle(pc, Rectangle.Round(rrect))
                Next

                'media strato
                Dim nvstr(gs_nrostr) As Integer 'strato considerato
                ' nstr sets a layer cell's height, and nvstr is the divisor for the positive OCR
                ' means.
                Dim nstr(gs_nrostr) As Integer 'Scompare 
                Dim stratoz(gs_numris) As Double
                Dim mediastra(gs_nrostr) As Double

                ' The counters start at zero before the layer walk.
                For i = 0 To gs_nrostr - 1
                    mediastra(i) = 0
                    nvstr(i) = 0
                    nstr(i) = 0
                    nsomma = 0
                Next

                sb.Dispose()
                sb = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
                'metto lo strato della quota inzio
                For i = 0 To gs_numris - 1
                    ' Layer grouping follows the same rules as in DisegnaSu. The first reading
                    ' goes under its own layer index, only positive means are averaged, and a
                    ' block is drawn on each layer change and at the last row.
                    stratoz(i) = StratoQuota(gs_risz(i))

                    If i = 0 Then
                        colore = stratoz(i)
                        If gs_riscpt_ocr_medio(i) > 0 Then
                            mediastra(colore) = mediastra(colore) + gs_riscpt_ocr_medio(i)
                            nvstr(colore) = nvstr(colore) + 1
                        End If
                        nstr(colore) = nstr(colore) + 1
                    Else

                        If stratoz(i) <> colore Then
                            'errato quota iniziale con rielevato
                            nsomma = nsomma + nstr(colore)

                            ' As in DisegnaSu, the cell starts nstr(colore) rows above the running
                            ' total and spans those rows. For layers 0, 0, 1 at i = 2 it covers
                            ' rows 0 and 1.
                            Dim rrect2 As RectangleF = New RectangleF(rmedStr.Left, rmedStr.Top + ((nsomma - nstr(colore)) * deltay), rmedStr.Width, deltay * nstr(colore))
                            If (colore Mod 2) <> 0 Then
                                'disegna altezza
                                g.FillRectangle(sb, rrect2)
                            End If
                            ' A non-zero sum means at least one positive value was counted, so
                            ' nvstr is non-zero.
                            If mediastra(colore) <> 0 Then

                                g.DrawString(String.Format("{0:N1}", mediastra(colore) / nvstr(colore)), f, db, rrect2, formato)
                            Else
                                g.DrawString(0, f, db, rrect2, formato)
                            End If
                            g.DrawRectangle(pc, Rectangle.Round(rrect2))

                            colore = stratoz(i)

                        End If

                        If gs_riscpt_ocr_medio(i) > 0 Then
                            mediastra(colore) = mediastra(colore) + gs_riscpt_ocr_medio(i)
                            nvstr(colore) = nvstr(colore) + 1
                        End If
                        nstr(colore) = nstr(colore) + 1
                    End If
                        ' This closing block runs after the row is counted, for the first row too,
                        ' so a single reading also gets its layer cell.
                        If i = gs_numris - 1 Then

                            'ultimo
                            'errato quota iniziale con rielevato
                            nsomma = nsomma + nstr(colore)

                            ' For the last layer, nsomma has just taken in its rows, so the cell
                            ' ends on row gs_numris - 1.
                            Dim rrect2 As RectangleF = New RectangleF(rmedStr.Left, rmedStr.Top + ((nsomma - nstr(colore)) * deltay), rmedStr.Width, deltay * nstr(colore))
                            If (colore Mod 2) <> 0 Then
                                'disegna altezza
                                g.FillRectangle(sb, rrect2)
                            End If
                            If mediastra(colore) <> 0 Then

                                g.DrawString(String.Format("{0:N1}", mediastra(colore) / nvstr(colore)), f, db, rrect2, formato)
                            Else
                                g.DrawString(0, f, db, rrect2, formato)
                            End If
                            g.DrawRectangle(pc, Rectangle.Round(rrect2))
                        End If


                Next

            Else 'tutto non calc

                ' With both methods off, the mean and the layer mean are both left blank. Each
                ' gets a placeholder spanning all rows.
                Dim rrect As RectangleF = New RectangleF(rmed.Left, rmed.Top, rmed.Width, deltay * gs_numris)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rrect), g)

                rrect = New RectangleF(rmedStr.Left, rmedStr.Top, rmedStr.Width, deltay * gs_numris)
                g.DrawRectangle(pc, Rectangle.Round(rrect))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rrect), g)

            End If
            ' This releases whichever brush sb held last, on both branches of the flag check.
            sb.Dispose()
        End If

        ' This is the shared cleanup for the normal path. The no-results path has already disposed
        ' these objects before its Exit Sub.
        db.Dispose()
        pd.Dispose()
        pc.Dispose()
        f.Dispose()
        formato.Dispose()

    End Sub
End Class

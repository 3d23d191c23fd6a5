' Draws a table of CPT friction-angle results onto a supplied Graphics surface, inside the
' rectangle rf. DisegnaFi lays out a title band, a row of eleven column headers and one data row
' per result depth. It reads the row count, depths, per-method results and per-method enable flags
' from members such as gs_numris, gs_risz, gs_riscpt_fi_* and gs_cpt_fi_*. A disabled method's
' column becomes one framed block passed to DisegnaGraficoNonDisponibile. The last column merges
' consecutive rows that StratoQuota places in the same layer and shows the layer's average.
Imports System.Math
Imports IS_MideVanBase

Partial Public Class RiepilogoCpt
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Every GDI object created here is disposed on both the early exit and the normal end. Before
   ''' brush is given a new colour, the old brush is disposed, so only one fill brush is alive at a
   ''' time.
   ''' </summary>
   Private Sub DisegnaFi(ByVal g As Graphics,
                         ByVal rf As Rectangle)

      ' Calcolo delle dimensioni dei rettangoli
      Dim alt As Integer
      ' altrig is the height of one data row. Each row cell is offset from its column top by index
      ' times altrig.
      Dim altrig As Integer
      Dim numspa As Integer
      ' With no results, the header height is a third of the area and no row spacing is needed,
      ' because the method stops after drawing the header row.
      If gs_numris <= 0 Then
         alt = CInt(rf.Height / 3)
         numspa = 0
         altrig = 0
      Else
         ' The layout is fixed: 100 px title and header bands and a 10 px gap (numspa). The
         ' remaining height, minus two bands and three gaps, is split evenly among the rows.
         ' Rounding down keeps the last row at or above rf.Bottom - numspa. For example, rf.Height
         ' 830 with 20 results gives Floor((830 - 200 - 30) / 20) = 30 px per row.
         alt = 100
         numspa = CInt(alt / 10)
         altrig = CInt(Floor((rf.Height - 2 * alt - 3 * numspa) / gs_numris))
      End If

      ' Definizione dei penne e pennelli
      Dim brush As Brush
      Dim scrbrush As Brush = New SolidBrush(Color.DarkBlue)
      Dim pencor As Pen = New Pen(Color.DarkBlue)
      ' penvuo is the 1 px black pen that outlines every cell, header and title.
      Dim penvuo As Pen

      ' Rettangolo del titolo della maschera
      Dim testata As Rectangle =
         New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 2 * numspa, alt)

      ' Rettangoli delle testate di colonna
      Dim r1, r2, r3, r4, r5, r6, r7, r8, r9, r10, r11 As Rectangle
      ' The first column takes a twelfth of the title width, and r2 to r10 each take a tenth of
      ' the rest. For a 1200 px title: r1 = 100 and r2..r10 = 110 each. All headers share r1's top
      ' and height.
      r1 = New Rectangle(
         testata.X,
         testata.Bottom + 10,
         CInt(testata.Width / 12),
         alt)
      r2 = New Rectangle(
         r1.Right,
         r1.Top,
         CInt((testata.Width - r1.Width) / 10),
         r1.Height)
      r3 = New Rectangle(
         r2.Right,
         r1.Top,
         CInt((testata.Width - r1.Width) / 10),
         r1.Height)
      r4 = New Rectangle(
         r3.Right,
         r1.Top,
         CInt((testata.Width - r1.Width) / 10),
         r1.Height)
      r5 = New Rectangle(
         r4.Right,
         r1.Top,
         CInt((testata.Width - r1.Width) / 10),
         r1.Height)
      r6 = New Rectangle(
         r5.Right,
         r1.Top,
         CInt((testata.Width - r1.Width) / 10),
         r1.Height)
      r7 = New Rectangle(
         r6.Right,
         r1.Top,
         CInt((testata.Width - r1.Width) / 10),
         r1.Height)
      r8 = New Rectangle(
         r7.Right,
         r1.Top,
         CInt((testata.Width - r1.Width) / 10),
         r1.Height)
      r9 = New Rectangle(
         r8.Right,
         r1.Top,
         CInt((testata.Width - r1.Width) / 10),
         r1.Height)
      r10 = New Rectangle(
         r9.Right,
         r1.Top,
         CInt((testata.Width - r1.Width) / 10),
         r1.Height)
      ' The last column is measured up to testata.Right instead of being computed as a tenth. It
      ' absorbs any rounding from CInt, so the header row ends flush with the title band (1200 -
      ' 100 - 990 = 110 in the example above).
      r11 = New Rectangle(
         r10.Right,
         r1.Top,
         testata.Right - r10.Right,
         r1.Height)

      ' Rettangoli dei dati
      ' Quota
      Dim rq As Rectangle =
         New Rectangle(
         r1.X,
         r1.Bottom,
         r1.Width,
         rf.Bottom - numspa - r1.Bottom)
      ' qc
      Dim rqc As Rectangle =
         New Rectangle(
         r2.X,
         r2.Bottom,
         r2.Width,
         rf.Bottom - numspa - r2.Bottom)
      ' Schmertmann
      Dim rs As Rectangle =
         New Rectangle(
         r3.X,
         r3.Bottom,
         r3.Width,
         rf.Bottom - numspa - r3.Bottom)
      ' Kleven
      Dim rk As Rectangle =
         New Rectangle(
         r4.X,
         r4.Bottom,
         r4.Width,
         rf.Bottom - numspa - r4.Bottom)
      ' R.-C.
      Dim rrc As Rectangle =
         New Rectangle(
         r5.X,
         r5.Bottom,
         r5.Width,
         rf.Bottom - numspa - r5.Bottom)
      ' Durgunoglu & Mitchell
      Dim rdm As Rectangle =
         New Rectangle(
         r6.X,
         r6.Bottom,
         r6.Width,
         rf.Bottom - numspa - r6.Bottom)
      ' Caquot
      Dim rcaq As Rectangle =
         New Rectangle(
         r7.X,
         r7.Bottom,
         r7.Width,
         rf.Bottom - numspa - r7.Bottom)
      ' Koppejan
      Dim rkop As Rectangle =
         New Rectangle(
         r8.X,
         r8.Bottom,
         r8.Width,
         rf.Bottom - numspa - r8.Bottom)
      ' DeBeer
      Dim rdb As Rectangle =
         New Rectangle(
         r9.X,
         r9.Bottom,
         r9.Width,
         rf.Bottom - numspa - r9.Bottom)
      ' Media
      Dim rme As Rectangle =
         New Rectangle(
         r10.X,
         r10.Bottom,
         r10.Width,
         rf.Bottom - numspa - r10.Bottom)
      ' Media strato
      Dim rmes As Rectangle =
         New Rectangle(
         r11.X,
         r11.Bottom,
         r11.Width,
         rf.Bottom - numspa - r11.Bottom)

      ' Impostazioni formato stringa
      Dim strformat As StringFormat = New StringFormat(StringFormatFlags.LineLimit)

      ' Penna per i rettangoli
      penvuo = New Pen(Color.Black, 1)

      ' Disegno del titolo della maschera
      brush = New Drawing2D.LinearGradientBrush(
         testata,
         Color.FromArgb(255, 137, 172, 228),
         Color.White,
         Drawing2D.LinearGradientMode.ForwardDiagonal)
      ' The title band is filled with a diagonal gradient from light blue to white before the text
      ' and border are drawn on top of it.
      g.FillRectangle(brush, testata)
      brush.Dispose()
      ' The font size scales with the band height (100 / 4.5 ≈ 22.2). It is given in pixels, like
      ' the rest of the layout.
      Dim sizfon As Single = testata.Height / 4.5
      Dim font As Font = New Font("Times new roman", sizfon, FontStyle.Regular, GraphicsUnit.Pixel)
      strformat.Alignment = StringAlignment.Center
      strformat.LineAlignment = StringAlignment.Center
      ' rectsi still holds the title bounds when the demo notice is drawn further down, which is
      ' how that notice lands inside the title band.
      Dim rectsi As RectangleF =
         New RectangleF(testata.X, testata.Y, testata.Width, testata.Height)
      g.DrawString("Risultati Angolo di Attrito per la prova C.P.T. [gradi]", font, scrbrush, rectsi, strformat)
      font.Dispose()
      g.DrawRectangle(penvuo, testata)

      ' Definizione dei colori e font per i dati
      sizfon = r1.Height / 6.5
      ' The header font is r1.Height / 6.5, about 15.4 px for a 100 px band. The same font is also
      ' used for the demo notice and the "Calcoli non eseguiti" message.
      font = New Font("Times new roman", sizfon, FontStyle.Regular, GraphicsUnit.Pixel)
      penvuo.Dispose()
      penvuo = New Pen(Color.Black, 1)
      ' Disegno della Demo
      If g_dp.DemoAttiva Then
         strformat.Alignment = StringAlignment.Center
         ' Far vertical alignment puts the notice at the bottom of the title band, below the
         ' centred title text.
         strformat.LineAlignment = StringAlignment.Far
         g.DrawString("Versione DEMO", font, Brushes.Red, rectsi, strformat)
      End If

      ' Disegno delle testate di colonna
      strformat.Alignment = StringAlignment.Center
      strformat.LineAlignment = StringAlignment.Center
      ' Each header cell is drawn the same way: text centred in the cell, then the cell outlined.
      rectsi = New RectangleF(r1.X, r1.Y, r1.Width, r1.Height)
      g.DrawString("Quote", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r1)
      rectsi = New RectangleF(r2.X, r2.Y, r2.Width, r2.Height)
      ' The qc header carries the unit label from umis_tens_scritta. This matches the
      ' umis_tens_moltMPa scaling applied to the qc values in their column.
      g.DrawString("qc " & umis_tens_scritta, font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r2)
      rectsi = New RectangleF(r3.X, r3.Y, r3.Width, r3.Height)
      g.DrawString("Schmertmann", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r3)
      rectsi = New RectangleF(r4.X, r4.Y, r4.Width, r4.Height)
      g.DrawString("Kleven", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r4)
      rectsi = New RectangleF(r5.X, r5.Y, r5.Width, r5.Height)
      g.DrawString("Robertson & Campanella", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r5)
      rectsi = New RectangleF(r6.X, r6.Y, r6.Width, r6.Height)
      g.DrawString("Durgunouglu & Mitchell", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r6)
      rectsi = New RectangleF(r7.X, r7.Y, r7.Width, r7.Height)
      g.DrawString("Caquot", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r7)
      rectsi = New RectangleF(r8.X, r8.Y, r8.Width, r8.Height)
      g.DrawString("Koppejan", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r8)
      rectsi = New RectangleF(r9.X, r9.Y, r9.Width, r9.Height)
      g.DrawString("De Beer", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r9)
      rectsi = New RectangleF(r10.X, r10.Y, r10.Width, r10.Height)
      g.DrawString("Media", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r10)
      rectsi = New RectangleF(r11.X, r11.Y, r11.Width, r11.Height)
      g.DrawString("Media strato", font, scrbrush, rectsi, strformat)
      g.DrawRectangle(penvuo, r11)

      ' Disegna righe vuote se risultati non disponibili
      If gs_numris <= 0 Then
         ' The notice box spans the full header width and a fixed 200 px below the headers,
         ' whatever rf's height.
         rectsi = New RectangleF(r1.X, r1.Bottom, testata.Width, 200)
         g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rectsi, strformat)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
         ' The early exit skips the cleanup at the end, so every object still alive is disposed
         ' here. brush needs nothing, because it was already disposed after the title fill.
         scrbrush.Dispose()
         pencor.Dispose()
         penvuo.Dispose()
         font.Dispose()
         strformat.Dispose()
         Exit Sub
      End If

      font.Dispose()
      ' Data cells use a fixed 15 px font, whatever the row height.
      font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
      ' Each column gets its own stripe colour, so brush is replaced column by column.
      brush = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
      strformat.Alignment = StringAlignment.Center
      strformat.LineAlignment = StringAlignment.Center
      Dim idr As Integer
      For idr = 0 To gs_numris - 1
         ' Row cells use only the Left, Top and Width of the data column rectangles. Their height
         ' always comes from altrig.
         rectsi = New RectangleF(
            rq.Left,
            rq.Top + idr * altrig,
            rq.Width,
            altrig)
         ' idr Mod 2 is converted to Boolean, so odd rows (1, 3, 5, …) are filled and even rows
         ' keep the background.
         If idr Mod 2 Then g.FillRectangle(brush, rectsi)
         ' N2 shows the depth with two decimals, using the current culture's separators.
         g.DrawString(String.Format("{0:N2}", gs_risz(idr)), font, scrbrush, rectsi, strformat)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
      Next

      ' A VB array bound is its highest index, so each array holds gs_numris + 1 elements. Only
      ' indices 0 to gs_numris - 1 are filled.
      Dim qc(gs_numris) As Double
      Dim qu(gs_numris) As Double
      brush.Dispose()
      brush = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
      For idr = 0 To gs_numris - 1
         rectsi = New RectangleF(
            rqc.Left,
            rqc.Top + idr * altrig,
            rqc.Width,
            altrig)
         If idr Mod 2 Then g.FillRectangle(brush, rectsi)
         ' qc(idr) and qu(idr) are passed as the output slots for this depth. The qc value read
         ' back is multiplied by umis_tens_moltMPa so it matches the unit in the header.
         CalcQcQuota(gs_risz(idr), qc(idr), qu(idr))
         g.DrawString(String.Format("{0:N2}", qc(idr) * umis_tens_moltMPa), font, scrbrush, rectsi, strformat)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
      Next


      ' Scrittura del valori di Angolo di attrito

      ' Schmertmann
      If gs_cpt_fi_schmert Then
         ' Each method column swaps in the same pale blue stripe brush, disposing the previous one
         ' first.
         brush.Dispose()
         brush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
         For idr = 0 To gs_numris - 1
            rectsi = New RectangleF(
               rs.Left,
               rs.Top + idr * altrig,
               rs.Width,
               altrig)
            If idr Mod 2 Then g.FillRectangle(brush, rectsi)
            ' N0 rounds the angle to whole degrees for display.
            g.DrawString(String.Format("{0:N0}", gs_riscpt_fi_schmert(idr)), font, scrbrush, rectsi, strformat)
            g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
         Next
      Else
         ' Disegna grafico non disponibile
         rectsi =
            New RectangleF(
            rs.Left,
            rs.Top,
            rs.Width,
            altrig * gs_numris)
         ' For a disabled method, the column gets one outline covering all rows (altrig *
         ' gs_numris) instead of per-row cells.
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))

         ' DisegnaGraficoNonDisponibile receives the integer-rounded bounds of that single block.
         DisegnaGraficoNonDisponibile(Rectangle.Round(rectsi), g)

      End If

      ' Kleven
      If gs_cpt_fi_kleven Then
         brush.Dispose()
         brush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
         For idr = 0 To gs_numris - 1
            rectsi = New RectangleF(
               rk.Left,
               rk.Top + idr * altrig,
               rk.Width,
               altrig)
            If idr Mod 2 Then g.FillRectangle(brush, rectsi)
            ' The Kleven column follows the Schmertmann pattern, reading gs_riscpt_fi_kleven and
            ' enabled by gs_cpt_fi_kleven.
            g.DrawString(String.Format("{0:N0}", gs_riscpt_fi_kleven(idr)), font, scrbrush, rectsi, strformat)
            g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
         Next
      Else
         ' Disegna grafico non disponibile
         rectsi =
         New RectangleF(
         rk.Left,
         rk.Top,
         rk.Width,
         altrig * gs_numris)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))

         DisegnaGraficoNonDisponibile(Rectangle.Round(rectsi), g)

      End If

      ' Robertson-Campanella
      If gs_cpt_fi_robcam Then
         brush.Dispose()
         brush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
         For idr = 0 To gs_numris - 1
            rectsi = New RectangleF(
               rrc.Left,
               rrc.Top + idr * altrig,
               rrc.Width,
               altrig)
            If idr Mod 2 Then g.FillRectangle(brush, rectsi)
            ' Each method column reads its own result array with the same row index, so every
            ' array must hold at least gs_numris entries.
            g.DrawString(String.Format("{0:N0}", gs_riscpt_fi_robcam(idr)), font, scrbrush, rectsi, strformat)
            g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
         Next
      Else
         ' Disegna grafico non disponibile
         rectsi =
         New RectangleF(
         rrc.Left,
         rrc.Top,
         rrc.Width,
         altrig * gs_numris)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))

         ' Columns are independent: disabling one method changes only its own column, and the
         ' cells of the other columns keep their positions.
         DisegnaGraficoNonDisponibile(Rectangle.Round(rectsi), g)
      End If

      ' Durgunoglu & Mitchell
      If gs_cpt_fi_durmit Then
         brush.Dispose()
         brush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
         For idr = 0 To gs_numris - 1
            rectsi = New RectangleF(
               rdm.Left,
               rdm.Top + idr * altrig,
               rdm.Width,
               altrig)
            If idr Mod 2 Then g.FillRectangle(brush, rectsi)
            g.DrawString(String.Format("{0:N0}", gs_riscpt_fi_durmit(idr)), font, scrbrush, rectsi, strformat)
            g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
         Next
      Else
         rectsi =
         New RectangleF(
         rdm.Left,
         rdm.Top,
         rdm.Width,
         altrig * gs_numris)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))

         DisegnaGraficoNonDisponibile(Rectangle.Round(rectsi), g)
      End If

      ' Caquot
      If gs_cpt_fi_caquot Then
         brush.Dispose()
         brush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
         For idr = 0 To gs_numris - 1
            rectsi = New RectangleF(
               rcaq.Left,
               rcaq.Top + idr * altrig,
               rcaq.Width,
               altrig)
            If idr Mod 2 Then g.FillRectangle(brush, rectsi)
            g.DrawString(String.Format("{0:N0}", gs_riscpt_fi_caquot(idr)), font, scrbrush, rectsi, strformat)
            g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
         Next
      Else
         rectsi =
         New RectangleF(
         rcaq.Left,
         rcaq.Top,
         rcaq.Width,
         altrig * gs_numris)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))

         DisegnaGraficoNonDisponibile(Rectangle.Round(rectsi), g)
      End If

      ' Koppejan
      If gs_cpt_fi_koppej Then
         brush.Dispose()
         brush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
         For idr = 0 To gs_numris - 1
            rectsi = New RectangleF(
               rkop.Left,
               rkop.Top + idr * altrig,
               rkop.Width,
               altrig)
            If idr Mod 2 Then g.FillRectangle(brush, rectsi)
            g.DrawString(String.Format("{0:N0}", gs_riscpt_fi_koppej(idr)), font, scrbrush, rectsi, strformat)
            g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
         Next
      Else
         rectsi =
         New RectangleF(
         rkop.Left,
         rkop.Top,
         rkop.Width,
         altrig * gs_numris)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))

         DisegnaGraficoNonDisponibile(Rectangle.Round(rectsi), g)
      End If

      ' De Beer
      If gs_cpt_fi_debeer Then
         brush.Dispose()
         brush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
         For idr = 0 To gs_numris - 1
            rectsi = New RectangleF(
               rdb.Left,
               rdb.Top + idr * altrig,
               rdb.Width,
               altrig)
            If idr Mod 2 Then g.FillRectangle(brush, rectsi)
            g.DrawString(String.Format("{0:N0}", gs_riscpt_fi_debeer(idr)), font, scrbrush, rectsi, strformat)
            g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
         Next
      Else
         rectsi =
         New RectangleF(
         rdb.Left,
         rdb.Top,
         rdb.Width,
         altrig * gs_numris)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))

         DisegnaGraficoNonDisponibile(Rectangle.Round(rectsi), g)
      End If

      ' Media
      brush.Dispose()
      ' The average column is drawn in every case, regardless of which method flags are set.
      brush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
      For idr = 0 To gs_numris - 1
         rectsi = New RectangleF(
            rme.Left,
            rme.Top + idr * altrig,
            rme.Width,
            altrig)
         If idr Mod 2 Then g.FillRectangle(brush, rectsi)
         g.DrawString(String.Format("{0:N0}", gs_riscpt_fi_medio(idr)), font, scrbrush, rectsi, strformat)
         g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
      Next

      ' Media strato
      Dim NumDatiStr() As Integer
      Dim NumRigaStr() As Integer
      ' The per-layer accumulators are indexed by layer number and have gs_nrostr + 1 slots.
      ' StratoQuota results must therefore lie between 0 and gs_nrostr, or the indexing below
      ' throws IndexOutOfRangeException.
      ReDim NumDatiStr(gs_nrostr)
      ReDim NumRigaStr(gs_nrostr)
      ' qustr stores the layer number of each row as a Double. It is compared with NumStrPrec and
      ' converted with CInt when it becomes the current layer.
      Dim qustr(gs_numris) As Double
      Dim AngoStr(gs_nrostr) As Double
      Dim NumRigSt As Integer
      ' Clears the sum, the count of contributing values and the row count for each layer.
      ' NumRigSt is the running count of rows already placed in the merged column.
      For idr = 0 To gs_nrostr - 1
         AngoStr(idr) = 0
         NumDatiStr(idr) = 0
         NumRigaStr(idr) = 0
         NumRigSt = 0
      Next
      brush.Dispose()
      brush = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
      Dim NumStrPrec As Integer
      ' Rows are walked in order. A run of consecutive rows with the same layer number forms one
      ' merged cell, which is drawn when the layer changes or at the last row.
      For idr = 0 To gs_numris - 1
         qustr(idr) = StratoQuota(gs_risz(idr))
         ' The first row opens the layer that StratoQuota returns for it.
         If idr = 0 Then
            ' NumStrPrec is the layer whose run is currently open.
            NumStrPrec = CInt(qustr(idr))
            ' Only positive averages count toward the layer mean. A row with a value of zero or
            ' less still takes up space (NumRigaStr) but adds to neither the sum nor the divisor.
            If gs_riscpt_fi_medio(idr) > 0 Then
               AngoStr(NumStrPrec) = AngoStr(NumStrPrec) + gs_riscpt_fi_medio(idr)
               NumDatiStr(NumStrPrec) = NumDatiStr(NumStrPrec) + 1
            End If
            NumRigaStr(NumStrPrec) = NumRigaStr(NumStrPrec) + 1
         Else
            ' A different layer number closes the open run before the current row is added to its
            ' own layer.
            If qustr(idr) <> NumStrPrec Then
               ' NumRigSt now counts every row up to and including the closed run. The run's top
               ' is therefore (NumRigSt − its own row count) × altrig below rmes.Top.
               NumRigSt = NumRigSt + NumRigaStr(NumStrPrec)
               rectsi = New RectangleF(
                  rmes.Left,
                  rmes.Top + (NumRigSt - NumRigaStr(NumStrPrec)) * altrig,
                  rmes.Width,
                  altrig * NumRigaStr(NumStrPrec))
               ' Shading follows the layer number, not the row, so runs belonging to odd-numbered
               ' layers are filled.
               If NumStrPrec Mod 2 Then g.FillRectangle(brush, rectsi)
               ' Only positive values are summed, so a zero sum means nothing contributed. The
               ' code then draws 0 instead of dividing by a zero count.
               If AngoStr(NumStrPrec) <> 0 Then
                  g.DrawString(
                     String.Format("{0:N0}", AngoStr(NumStrPrec) / NumDatiStr(NumStrPrec)),
                     font,
                     scrbrush,
                     rectsi,
                     strformat)
               Else
                  ' The Integer 0 passed to DrawString is converted implicitly to the text "0".
                  g.DrawString(
                     0,
                     font,
                     scrbrush,
                     rectsi,
                     strformat)
               End If
               g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
               ' The counters are indexed by layer number, not by run. A layer number that
               ' reappears after a different layer adds to its earlier totals and row count.
               NumStrPrec = CInt(qustr(idr))
            End If
            If gs_riscpt_fi_medio(idr) > 0 Then
               AngoStr(NumStrPrec) = AngoStr(NumStrPrec) + gs_riscpt_fi_medio(idr)
               NumDatiStr(NumStrPrec) = NumDatiStr(NumStrPrec) + 1
            End If
            ' The current row is counted in its layer after any run has been closed, so it belongs
            ' to the newly opened run.
            NumRigaStr(NumStrPrec) = NumRigaStr(NumStrPrec) + 1
         End If
         ' The last row also closes the final run. Example with layers 0,0,1,1,1 and averages
         ' 30,32,0,34,36: at row 2, layer 0 closes with NumRigSt 2, top offset 0, height 2 rows,
         ' showing 62/2 = 31. At row 4, layer 1 closes with NumRigSt 5, top offset (5−3)×altrig,
         ' height 3 rows, showing 70/2 = 35, since the zero is excluded.
         If idr = gs_numris - 1 Then
            NumRigSt = NumRigSt + NumRigaStr(NumStrPrec)
            rectsi = New RectangleF(
               rmes.Left,
               rmes.Top + (NumRigSt - NumRigaStr(NumStrPrec)) * altrig,
               rmes.Width,
               altrig * NumRigaStr(NumStrPrec))
            ' Same layer-parity shading as for the runs closed inside the loop.
            If NumStrPrec Mod 2 Then g.FillRectangle(brush, rectsi)
            If AngoStr(NumStrPrec) <> 0 Then
               g.DrawString(
                  String.Format("{0:N0}", AngoStr(NumStrPrec) / NumDatiStr(NumStrPrec)),
                  font,
                  scrbrush,
                  rectsi,
                  strformat)
            Else
               g.DrawString(
                  0,
                  font,
                  scrbrush,
                  rectsi,
                  strformat)
            End If
            g.DrawRectangle(penvuo, Rectangle.Round(rectsi))
         End If
      Next

      ' Normal-path cleanup, which also releases the last stripe brush.
      scrbrush.Dispose()
      pencor.Dispose()
      penvuo.Dispose()
      font.Dispose()
      brush.Dispose()
      strformat.Dispose()
   End Sub


End Class

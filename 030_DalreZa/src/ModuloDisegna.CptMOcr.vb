' Draws two CPT result sheets onto any Graphics surface, and saves each one as a JPEG of a given
' size. Each sheet has a title band and a row of four column headers. Below them is a depth column
' plus three graph columns, all on one vertical scale. The code reads module-level results
' (gs_risz, gs_numris, gs_pascal, gs_pundov and the per-method flags and arrays), so those must be
' filled before drawing. The Salva routines create a white bitmap, call the matching Disegna
' routine over its whole area, and write the file.
Imports System.Math
Imports System.Drawing.Drawing2D
Partial Public Module ModuloDisegna
   ''' <summary>
   ''' Draws the sheet for the confined modulus inside rf, keeping a 10 px margin. The headers are
   ''' quote, Mitchell &amp; Gardner, Lumne &amp; Christophersen and the mean. Every pen, brush,
   ''' font and StringFormat created here is disposed on both exit paths.
   ''' </summary>
   Public Sub DisegnaCptM(ByVal g As Graphics, ByVal rf As Rectangle)
      Dim t_testo As New SolidBrush(Color.DarkBlue)
      Dim myFont As Font
      Dim i As Integer
      Dim p_lineepar As New Pen(Color.DarkBlue)
      Dim rft As RectangleF
      Dim rs, rm, rc As Rectangle, r_miti, r_lumn, r_medio As Rectangle
      'rettangoli di disegno
      Dim riqu As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 10)
      ' The title band is rf.Height/10 tall and the header row rf.Height/12. The depth column
      ' takes an eighth of the band width. In VB these "/" divisions give a Double, which is
      ' rounded back to Integer when the Rectangle is built.
      Dim r_quo As New Rectangle(riqu.X, riqu.Bottom + 10, riqu.Width / 8, rf.Height / 12)
      ' The two method columns each take a third of the width left after the depth column.
      r_medio = New Rectangle(r_quo.Right, r_quo.Top, (riqu.Width - r_quo.Width) / 3, r_quo.Height)
      r_lumn = New Rectangle(r_medio.Right, r_quo.Top, (riqu.Width - r_quo.Width) / 3, r_quo.Height)
      ' The last header takes whatever width is left, so rounding never leaves a gap before the
      ' band's right edge. For example, with an 800×600 rf the band is 780 wide. The depth column
      ' is 98 wide (97.5 rounded to even), the two thirds are 227 each, and the last column is
      ' 228.
      r_miti = New Rectangle(r_lumn.Right, r_quo.Top, riqu.Right - r_lumn.Right, r_quo.Height)

      ' Each data column starts under its header and ends 10 px above rf's bottom, so all four
      ' share the same top and height. That shared frame is what lets depth labels and graphs line
      ' up.
      rs = New Rectangle(r_quo.X, r_quo.Bottom, r_quo.Width, rf.Bottom - 10 - r_quo.Bottom)
      rm = New Rectangle(r_medio.X, r_medio.Bottom, r_medio.Width, rf.Bottom - 10 - r_medio.Bottom)
      rc = New Rectangle(r_lumn.X, r_lumn.Bottom, r_lumn.Width, rf.Bottom - 10 - r_lumn.Bottom)
      Dim r_raz As New Rectangle(r_miti.X, r_miti.Bottom, r_miti.Width, rf.Bottom - 10 - r_miti.Bottom)
      Dim f_dis As Single

      ' LineLimit keeps only lines that fit completely in the layout rectangle, so text that is
      ' too long is cut off instead of spilling over its box.
      Dim frm As New StringFormat(StringFormatFlags.LineLimit)

      Dim p_bordo As New Pen(Color.Black, 2!)
      Dim b_grad As Brush = New LinearGradientBrush(riqu, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
      g.FillRectangle(b_grad, riqu)
      b_grad.Dispose()
      ' The font is set in pixels and scales with the title band, so the sheet looks the same at
      ' any bitmap size.
      myFont = New Font("Times new roman", CSng(riqu.Height / 4.5), FontStyle.Regular, GraphicsUnit.Pixel)
      frm.Alignment = StringAlignment.Center
      frm.LineAlignment = StringAlignment.Center
      rft = New RectangleF(riqu.X, riqu.Y, riqu.Width, riqu.Height)
      g.DrawString("Risultati Modulo Confinato per la prova C.P.T. " & umis_tens_scritta, myFont, t_testo, rft, frm)
      myFont.Dispose()
      g.DrawRectangle(p_bordo, riqu)

      myFont = New Font("Times new roman", CSng(r_quo.Height / 5), FontStyle.Regular, GraphicsUnit.Pixel)
      p_bordo.Dispose()
      p_bordo = New Pen(Color.Black, 2!)

      ' rft still holds the title band, so the demo notice sits along the bottom of the title, in
      ' the smaller header font.
      If g_dp.DemoAttiva Then
         frm.Alignment = StringAlignment.Center
         frm.LineAlignment = StringAlignment.Far
         g.DrawString("Versione DEMO", myFont, Brushes.Red, rft, frm)
      End If

      ' This resets the alignment that the demo branch may have changed, before the headers are
      ' drawn.
      frm.Alignment = StringAlignment.Center
      frm.LineAlignment = StringAlignment.Center
      rft = New RectangleF(r_quo.X, r_quo.Y, r_quo.Width, r_quo.Height)
      g.DrawString("Quote", myFont, t_testo, rft, frm)
      g.DrawRectangle(p_bordo, r_quo)
      'Rettangolo descrizione Mitchell & Gardner
      rft = New RectangleF(r_medio.X, r_medio.Y, r_medio.Width, r_medio.Height)
      g.DrawString("Mitchell & Gardner", myFont, t_testo, rft, frm)
      g.DrawRectangle(p_bordo, r_medio)
      'Rettangolo descrizione Lumne & Christophersen
      rft = New RectangleF(r_lumn.X, r_lumn.Y, r_lumn.Width, r_lumn.Height)
      g.DrawString("Lumne & Christophersen", myFont, t_testo, rft, frm)
      g.DrawRectangle(p_bordo, r_lumn)

      'Rettangolo descrizione Media
      rft = New RectangleF(r_miti.X, r_miti.Y, r_miti.Width, r_miti.Height)
      g.DrawString("Media", myFont, t_testo, rft, frm)
      g.DrawRectangle(p_bordo, r_miti)

      ' With no results, a red notice and its box replace the data columns and the routine returns
      ' early. gs_risz is never indexed on this path.
      If gs_numris <= 0 Then
         rft = New RectangleF(r_quo.X, r_quo.Bottom, riqu.Width, 200)
         g.DrawString("Calcoli non eseguiti", myFont, Brushes.Red, rft, frm)
         g.DrawRectangle(p_bordo, Rectangle.Round(rft))
         myFont.Dispose()
         p_bordo.Dispose()
         t_testo.Dispose()
         p_lineepar.Dispose()
         frm.Dispose()
         Exit Sub
      End If
      myFont.Dispose()
      p_bordo.Dispose()

      ' f_dis is pixels per depth unit. The span runs from the first to the last depth, plus one
      ' extra step so the last row gets a band too. For example, depths from 0 to -9.8 with step
      ' 0.2 give a span of 10. With rs 500 px tall that is 50 px per unit. A row's top is then
      ' rs.Top + (gs_risz(0) - gs_risz(i)) × f_dis, so depths decrease from the top down.
      f_dis = rs.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
      myFont = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
      frm.Alignment = StringAlignment.Center
      frm.LineAlignment = StringAlignment.Near
      ' In this mode every depth gets a label. Each band reaches down to the next depth, and the
      ' line under it marks that next depth's position.
      If gs_pundov = TipoOrizz.cpass Then
         For i = 0 To gs_numris - 1
            If i <> gs_numris - 1 Then
               rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                    rs.Width, (gs_risz(i) - gs_risz(i + 1)) * f_dis)
            Else
               ' The last depth has no next value, so its band is one step tall. That is the step
               ' added to the span in f_dis.
               rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                    rs.Width, gs_pascal * f_dis)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(i)), myFont, t_testo, rft, frm)
            g.DrawLine(p_lineepar, rft.Left, rft.Bottom, rft.Right, rft.Bottom)
         Next i
      ElseIf gs_pundov = 1 Then
         If gs_pascal > 0.5 Then
            For i = 0 To gs_numris - 1
               If i <> gs_numris - 1 Then
                  rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                       rs.Width, (gs_risz(i) - gs_risz(i + 1)) * f_dis)
               Else
                  rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                       rs.Width, gs_pascal * f_dis)
               End If
               g.DrawString(String.Format("{0:N2}", gs_risz(i)), myFont, t_testo, rft, frm)
               g.DrawLine(p_lineepar, rft.Left, rft.Bottom, rft.Right, rft.Bottom)
            Next i
         ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
            For i = 0 To gs_numris - 1
               ' Only every fourth depth gets a label. With even spacing each band is four steps
               ' tall, so a step of 0.2 at 50 px per unit gives 40 px. With fewer than five depths
               ' the band of row 0 ends at the last depth.
               If i Mod 4 = 0 Then
                  If i = 0 Then
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, (gs_risz(i) - gs_risz(Math.Min(i + 4, gs_numris - 1))) * f_dis)
                  ElseIf i <> gs_numris - 1 Then
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * f_dis)
                  Else
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, gs_pascal * f_dis)
                  End If
                  g.DrawString(String.Format("{0:N2}", gs_risz(i)), myFont, t_testo, rft, frm)
                  g.DrawLine(p_lineepar, rft.Left, rft.Bottom, rft.Right, rft.Bottom)
               End If
            Next i
         ElseIf gs_pascal = 0.1 Then
            For i = 0 To gs_numris - 1
               If i Mod 5 = 0 Then
                  If i = 0 Then
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, (gs_risz(i) - gs_risz(Math.Min(i + 5, gs_numris - 1))) * f_dis)
                  ElseIf i <> gs_numris - 1 Then
                     ' For a labelled row i, the span from depth i-4 to depth i+1 is five steps
                     ' when spacing is even. That equals the distance to the next labelled row, so
                     ' the bands tile the column. For example, 5 × 0.1 × 50 px gives 25 px.
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * f_dis)
                  Else
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, gs_pascal * f_dis)
                  End If
                  g.DrawString(String.Format("{0:N2}", gs_risz(i)), myFont, t_testo, rft, frm)
                  g.DrawLine(p_lineepar, rft.Left, rft.Bottom, rft.Right, rft.Bottom)
               End If
            Next i
         End If
      End If
      myFont.Dispose()
      ' The earlier border pen was disposed before the label loops, so a new one is made for the
      ' column frames.
      p_bordo = New Pen(Color.Black, 2!)

      ' Frames are drawn after the content so the 2 px border sits on top of the labels and
      ' graphs.
      g.DrawRectangle(p_bordo, rs)

      ' Each method column shows one of three things. If its results are enabled and its condition
      ' flag is set, the graph is drawn. If results are enabled but the flag is not set, the "no
      ' graph" panel is shown. If results are not enabled, the "not available" panel is shown.
      If gs_cpt_M_mitgard Then
         If gs_cpt_Mmitgar_silit Then
            DisegnaGrafico(gs_riscpt_M_mitgard, rm, g, Color.FromArgb(255, 85, 194, 253))
         Else
            DisegnaGraficoNoGrafico(rm, g)
         End If
      Else
         DisegnaGraficoNonDisponibile(rm, g)
      End If
      g.DrawRectangle(p_bordo, rm)

      If gs_cpt_M_lumnchri Then
         ' For this column, enabled results whose flag is not set show the "no sand" panel.
         If gs_cpt_Mlumnch_sisab Then
            DisegnaGrafico(gs_riscpt_M_lumnchri, rc, g, Color.FromArgb(255, 0, 168, 168))
         Else
            DisegnaGraficoNoSabbia(rc, g)
         End If
      Else
         DisegnaGraficoNonDisponibile(rc, g)
      End If
      g.DrawRectangle(p_bordo, rc)

      ' The mean is drawn when at least one of the two methods is enabled, and is marked not
      ' available only when both are off.
      If Not gs_cpt_M_mitgard And Not gs_cpt_M_lumnchri Then
         DisegnaGraficoNonDisponibile(r_raz, g)
      Else
         DisegnaGrafico(gs_riscpt_M_medio, r_raz, g, Color.FromArgb(255, 113, 255, 184))
      End If

      g.DrawRectangle(p_bordo, r_raz)
      t_testo.Dispose()
      frm.Dispose()
      p_lineepar.Dispose()
      p_bordo.Dispose()
   End Sub

   ''' <summary>
   ''' nf is the output path, and lar and alt are the pixel width and height. The whole bitmap is
   ''' passed as rf, so the drawing keeps its 10 px margin inside the image.
   ''' </summary>
   Public Sub SalvaDisegnoCptM(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
      Dim bm As New Bitmap(lar, alt)
      Dim g As Graphics = Graphics.FromImage(bm)
      ' Clearing to white gives the JPEG a white background instead of the bitmap's initial
      ' transparent pixels.
      g.Clear(Color.White)
      DisegnaCptM(g, New Rectangle(0, 0, bm.Width, bm.Height))
      ' The Graphics is released before Save, so all drawing is finished when the file is written.
      g.Dispose()
      bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
      bm.Dispose()
   End Sub

   ''' <summary>
   ''' Draws the OCR sheet with the same layout and depth column as DisegnaCptM. The headers are
   ''' Sully, Mayne &amp; Holts and the mean, and values are drawn with DisegnaGraficoDouble.
   ''' </summary>
   Public Sub DisegnaCptOcr(ByVal g As Graphics, ByVal rf As Rectangle)
      Dim t_testo As New SolidBrush(Color.DarkBlue)
      Dim myFont As Font
      Dim i As Integer
      Dim p_lineepar As New Pen(Color.DarkBlue)
      Dim rft As RectangleF
      Dim rs, rm, rc As Rectangle, r_miti, r_lumn, r_medio As Rectangle
      'rettangoli di disegno
      Dim riqu As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 10)
      Dim r_quo As New Rectangle(riqu.X, riqu.Bottom + 10, riqu.Width / 8, rf.Height / 12)
      ' Here r_miti is the first method column and r_medio the last, the reverse of DisegnaCptM.
      ' So rm, rc and r_raz keep the same positions while the names refer to different headers.
      r_miti = New Rectangle(r_quo.Right, r_quo.Top, (riqu.Width - r_quo.Width) / 3, r_quo.Height)
      r_lumn = New Rectangle(r_miti.Right, r_quo.Top, (riqu.Width - r_quo.Width) / 3, r_quo.Height)
      r_medio = New Rectangle(r_lumn.Right, r_quo.Top, riqu.Right - r_lumn.Right, r_quo.Height)

      rs = New Rectangle(r_quo.X, r_quo.Bottom, r_quo.Width, rf.Bottom - 10 - r_quo.Bottom)
      rm = New Rectangle(r_miti.X, r_miti.Bottom, r_miti.Width, rf.Bottom - 10 - r_miti.Bottom)
      rc = New Rectangle(r_lumn.X, r_lumn.Bottom, r_lumn.Width, rf.Bottom - 10 - r_lumn.Bottom)
      Dim r_raz As New Rectangle(r_medio.X, r_medio.Bottom, r_medio.Width, rf.Bottom - 10 - r_medio.Bottom)
      Dim f_dis As Single

      Dim frm As New StringFormat(StringFormatFlags.LineLimit)

      Dim p_bordo As New Pen(Color.Black, 2!)
      Dim b_grad As Brush = New LinearGradientBrush(riqu, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
      g.FillRectangle(b_grad, riqu)
      b_grad.Dispose()
      ' The title font is a quarter of the band height, slightly larger than in DisegnaCptM,
      ' because this title text is shorter.
      myFont = New Font("Times new roman", CSng(riqu.Height / 4), FontStyle.Regular, GraphicsUnit.Pixel)
      frm.Alignment = StringAlignment.Center
      frm.LineAlignment = StringAlignment.Center
      rft = New RectangleF(riqu.X, riqu.Y, riqu.Width, riqu.Height)
      g.DrawString("Risultati OCR per la prova C.P.T. " & "[-]", myFont, t_testo, rft, frm)
      myFont.Dispose()
      g.DrawRectangle(p_bordo, riqu)

      ' Header text here is r_quo.Height/4.5, larger than the /5 used for the longer method names
      ' in DisegnaCptM.
      myFont = New Font("Times new roman", CSng(r_quo.Height / 4.5), FontStyle.Regular, GraphicsUnit.Pixel)
      p_bordo.Dispose()
      p_bordo = New Pen(Color.Black, 2!)

      If g_dp.DemoAttiva Then
         frm.Alignment = StringAlignment.Center
         frm.LineAlignment = StringAlignment.Far
         g.DrawString("Versione DEMO", myFont, Brushes.Red, rft, frm)
      End If

      frm.Alignment = StringAlignment.Center
      frm.LineAlignment = StringAlignment.Center
      rft = New RectangleF(r_quo.X, r_quo.Y, r_quo.Width, r_quo.Height)
      g.DrawString("Quote", myFont, t_testo, rft, frm)
      g.DrawRectangle(p_bordo, r_quo)
      'Rettangolo descrizione Sully
      rft = New RectangleF(r_miti.X, r_miti.Y, r_miti.Width, r_miti.Height)
      g.DrawString("Sully", myFont, t_testo, rft, frm)
      g.DrawRectangle(p_bordo, r_miti)
      'Rettangolo descrizione Mayne & Holts
      rft = New RectangleF(r_lumn.X, r_lumn.Y, r_lumn.Width, r_lumn.Height)
      g.DrawString("Mayne & Holts", myFont, t_testo, rft, frm)
      g.DrawRectangle(p_bordo, r_lumn)

      'Rettangolo descrizione Media
      rft = New RectangleF(r_medio.X, r_medio.Y, r_medio.Width, r_medio.Height)
      g.DrawString("Media", myFont, t_testo, rft, frm)
      g.DrawRectangle(p_bordo, r_medio)

      ' Same early exit as DisegnaCptM: a red notice, all resources disposed, and no access to
      ' gs_risz.
      If gs_numris <= 0 Then
         rft = New RectangleF(r_quo.X, r_quo.Bottom, riqu.Width, 200)
         g.DrawString("Calcoli non eseguiti", myFont, Brushes.Red, rft, frm)
         g.DrawRectangle(p_bordo, Rectangle.Round(rft))
         myFont.Dispose()
         p_bordo.Dispose()
         t_testo.Dispose()
         p_lineepar.Dispose()
         frm.Dispose()
         Exit Sub
      End If
      myFont.Dispose()
      p_bordo.Dispose()

      ' Same vertical scale as DisegnaCptM, so sheets drawn from the same depths line up row for
      ' row.
      f_dis = rs.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
      myFont = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
      frm.Alignment = StringAlignment.Center
      frm.LineAlignment = StringAlignment.Near
      If gs_pundov = TipoOrizz.cpass Then
         For i = 0 To gs_numris - 1
            If i <> gs_numris - 1 Then
               rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                    rs.Width, (gs_risz(i) - gs_risz(i + 1)) * f_dis)
            Else
               rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                    rs.Width, gs_pascal * f_dis)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(i)), myFont, t_testo, rft, frm)
            g.DrawLine(p_lineepar, rft.Left, rft.Bottom, rft.Right, rft.Bottom)
         Next i
      ElseIf gs_pundov = 1 Then
         If gs_pascal > 0.5 Then
            For i = 0 To gs_numris - 1
               If i <> gs_numris - 1 Then
                  rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                       rs.Width, (gs_risz(i) - gs_risz(i + 1)) * f_dis)
               Else
                  rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                       rs.Width, gs_pascal * f_dis)
               End If
               g.DrawString(String.Format("{0:N2}", gs_risz(i)), myFont, t_testo, rft, frm)
               g.DrawLine(p_lineepar, rft.Left, rft.Bottom, rft.Right, rft.Bottom)
            Next i
         ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
            For i = 0 To gs_numris - 1
               ' The depth labels follow the same rules as DisegnaCptM. Bands of four steps for
               ' steps in (0.1, 0.5], and of five steps for a step of exactly 0.1.
               If i Mod 4 = 0 Then
                  If i = 0 Then
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, (gs_risz(i) - gs_risz(Math.Min(i + 4, gs_numris - 1))) * f_dis)
                  ElseIf i <> gs_numris - 1 Then
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, (gs_risz(i - 3) - gs_risz(i + 1)) * f_dis)
                  Else
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, gs_pascal * f_dis)
                  End If
                  g.DrawString(String.Format("{0:N2}", gs_risz(i)), myFont, t_testo, rft, frm)
                  g.DrawLine(p_lineepar, rft.Left, rft.Bottom, rft.Right, rft.Bottom)
               End If
            Next i
         ElseIf gs_pascal = 0.1 Then
            For i = 0 To gs_numris - 1
               If i Mod 5 = 0 Then
                  If i = 0 Then
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, (gs_risz(i) - gs_risz(Math.Min(i + 5, gs_numris - 1))) * f_dis)
                  ElseIf i <> gs_numris - 1 Then
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, (gs_risz(i - 4) - gs_risz(i + 1)) * f_dis)
                  Else
                     rft = New RectangleF(rs.Left, rs.Top + (gs_risz(0) - gs_risz(i)) * f_dis,
                                          rs.Width, gs_pascal * f_dis)
                  End If
                  g.DrawString(String.Format("{0:N2}", gs_risz(i)), myFont, t_testo, rft, frm)
                  g.DrawLine(p_lineepar, rft.Left, rft.Bottom, rft.Right, rft.Bottom)
               End If
            Next i
         End If
      End If
      myFont.Dispose()
      ' A new border pen is made because the previous one was disposed before the label loops.
      p_bordo = New Pen(Color.Black, 2!)

      g.DrawRectangle(p_bordo, rs)

      ' Both OCR methods are graphed only for the piezocone penetrometer type. Any other type, or
      ' disabled results, shows the "not available" panel.
      If gs_cpt_ocr_sully Then
         If gs_punstru = TipoPenetrometroCPT.piezoc Then
            DisegnaGraficoDouble(gs_riscpt_ocr_sully, rm, g, Color.FromArgb(255, 0, 128, 64))
         Else
            DisegnaGraficoNonDisponibile(rm, g)
         End If
      Else
         DisegnaGraficoNonDisponibile(rm, g)
      End If
      g.DrawRectangle(p_bordo, rm)

      If gs_cpt_ocr_mayhol Then
         If gs_punstru = TipoPenetrometroCPT.piezoc Then
            DisegnaGraficoDouble(gs_riscpt_ocr_mayhol, rc, g, Color.FromArgb(255, 0, 191, 96))
         Else
            DisegnaGraficoNonDisponibile(rc, g)
         End If
      Else
         DisegnaGraficoNonDisponibile(rc, g)
      End If
      g.DrawRectangle(p_bordo, rc)

      ' The mean also needs the piezocone type, and at least one of the two methods enabled.
      If gs_punstru = TipoPenetrometroCPT.piezoc Then
         If Not gs_cpt_ocr_sully And Not gs_cpt_ocr_mayhol Then
            DisegnaGraficoNonDisponibile(r_raz, g)
         Else
            DisegnaGraficoDouble(gs_riscpt_ocr_medio, r_raz, g, Color.FromArgb(255, 115, 227, 108))
         End If
      Else
         DisegnaGraficoNonDisponibile(r_raz, g)
      End If
      g.DrawRectangle(p_bordo, r_raz)

      t_testo.Dispose()
      frm.Dispose()
      p_lineepar.Dispose()
      p_bordo.Dispose()
   End Sub

   ''' <summary>
   ''' Works like SalvaDisegnoCptM but renders the OCR sheet. The white clear comes before drawing,
   ''' and the Graphics is released before the JPEG is written.
   ''' </summary>
   Public Sub SalvaDisegnoCptOcr(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
      Dim bm As New Bitmap(lar, alt)
      Dim g As Graphics = Graphics.FromImage(bm)
      g.Clear(Color.White)
      DisegnaCptOcr(g, New Rectangle(0, 0, bm.Width, bm.Height))
      g.Dispose()
      bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
      bm.Dispose()
   End Sub

End Module

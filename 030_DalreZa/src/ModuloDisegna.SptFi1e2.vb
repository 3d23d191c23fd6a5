' Renders a table image of friction angle results, in degrees, for an S.P.T. or D.P. test. The
' table has a gradient title, a row of headers, a depth column and thirteen method columns side by
' side inside a rectangle given by the caller. DisegnaSptFi_1e2 reads module-level results:
' gs_risz depths, the gs_numris row count, the gs_pascal step, and a flag and result array for
' each method. It hands each column's plot to DisegnaGrafico or to a placeholder routine. The
' SalvaDisegno routines clear a bitmap of the requested size to white, call a drawing routine on
' its whole area and save it as JPEG.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports MideVan
Imports stdole
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Public Module ModuloDisegna

    ''' <summary>
    ''' Draws the whole table into rf. It lays out every header and column rectangle first, then
    ''' draws the title and headers. If there are no result rows it writes a notice and exits early.
    ''' Otherwise it scales depths to pixels, writes the depth labels and fills each method column.
    ''' Every GDI object it creates is disposed on both exit paths, except brushes and fonts owned
    ''' by the called routines.
    ''' </summary>
    Public Sub DisegnaSptFi_1e2(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim i As Integer
        Dim f As Font
        Dim SpessFasc As Single
        Dim rtesto As RectangleF
        Dim bgrad As Brush

        Dim bsfon As Brush = New SolidBrush(Color.DarkBlue)
        Dim pc As Pen = New Pen(Color.DarkBlue)
        Dim rtitolo, rprofondita, rshioifukudaresistenzabase As Rectangle
        Dim rshifjnr, rpeckhanthor, rowaiwasadame, rsowlimo As Rectangle
        Dim rmeyesaba, rmeyelimo, rdem, rmitsabatim As Rectangle
        Dim rhatuch, rscherm75, rscherm78sabam, rmalcevsabam As Rectangle
        Dim cprofondita, cshioifukudaresistenzabase, cshifjnr, cpeckhanthor, cowaiwasadame As Rectangle
        Dim csowlimo, cmeyesaba, cmeyelimo, cdem, cmitsabatim As Rectangle
        Dim chatuch, cscherm75, cscherm78sabam, cmalcevsabam As Rectangle

        'note
        'rtitolo: titolo
        'rprofondita: profondita
        'rshioifukudaresistenzabase: shioi & fukuni resistenza di base
        'rshifjnr: shioi e fukui jnr
        'rpeckhanthor: peck,Hansen e thorburn
        'rowaiwasadame: owaiwa e sadame
        'rsowlimo: sowers limo
        'rmeyesaba: meyerhoff sabbio
        'rmeyelimo: meyerhoff limo
        'rdem: de mello
        'rmitsabatim: mitchell sabbio argilloso
        'rhatuch: hatanaca e uchida
        'rscherm75: schmertmann 1975
        'rscherm78sabam: schmertmann 1978 sabbie sotto falda
        'rmalcevsabam: malcev sabbie secche e umide

        'disegno il titolo
        rtitolo = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, CInt(rf.Height / 10))
        ' The depth column takes 1/16 of the title width and the header row 1/12 of rf's height.
        ' For example, rf 1000x600 at the origin gives a title 980 wide and 60 high, and a depth
        ' header 61 wide (CInt of 61.25) and 50 high.
        rprofondita = New Rectangle(rtitolo.X, rtitolo.Bottom + 10, CInt(rtitolo.Width / 16), CInt(rf.Height / 12))
        ' Each of the first twelve method columns gets (title width minus depth width)/13, rounded
        ' by CInt. With the numbers above that is CInt(919/13) = CInt(70.69) = 71 pixels. Each
        ' column starts at the previous one's Right, so they stay contiguous.
        rshioifukudaresistenzabase = New Rectangle(rprofondita.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rshifjnr = New Rectangle(rshioifukudaresistenzabase.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rpeckhanthor = New Rectangle(rshifjnr.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rowaiwasadame = New Rectangle(rpeckhanthor.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rsowlimo = New Rectangle(rowaiwasadame.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rmeyesaba = New Rectangle(rsowlimo.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rmeyelimo = New Rectangle(rmeyesaba.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rdem = New Rectangle(rmeyelimo.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rmitsabatim = New Rectangle(rdem.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rhatuch = New Rectangle(rmitsabatim.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rscherm75 = New Rectangle(rhatuch.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        rscherm78sabam = New Rectangle(rscherm75.Right, rprofondita.Top, CInt((rtitolo.Width - rprofondita.Width) / 13), rprofondita.Height)
        ' The last column is sized from the title's right edge rather than the shared width, so it
        ' absorbs the rounding. In the example the twelve columns end at 71 + 12*71 = 923, leaving
        ' Malcev 990 - 923 = 67 pixels.
        rmalcevsabam = New Rectangle(rscherm78sabam.Right, rprofondita.Top, rtitolo.Right - rscherm78sabam.Right, rprofondita.Height)

        'rettangoli delle colonne dei risultati
        cprofondita = New Rectangle(rprofondita.X, rprofondita.Bottom, rprofondita.Width, rf.Bottom - 10 - rprofondita.Bottom)
        cshioifukudaresistenzabase = New Rectangle(rshioifukudaresistenzabase.X, rshioifukudaresistenzabase.Bottom, rshioifukudaresistenzabase.Width, rf.Bottom - 10 - rshioifukudaresistenzabase.Bottom)
        cshifjnr = New Rectangle(rshifjnr.X, rshifjnr.Bottom, rshifjnr.Width, rf.Bottom - 10 - rshifjnr.Bottom)
        cpeckhanthor = New Rectangle(rpeckhanthor.X, rpeckhanthor.Bottom, rpeckhanthor.Width, rf.Bottom - 10 - rpeckhanthor.Bottom)
        cowaiwasadame = New Rectangle(rowaiwasadame.X, rowaiwasadame.Bottom, rowaiwasadame.Width, rf.Bottom - 10 - rowaiwasadame.Bottom)
        csowlimo = New Rectangle(rsowlimo.X, rsowlimo.Bottom, rsowlimo.Width, rf.Bottom - 10 - rsowlimo.Bottom)
        cmeyesaba = New Rectangle(rmeyesaba.X, rmeyesaba.Bottom, rmeyesaba.Width, rf.Bottom - 10 - rmeyesaba.Bottom)
        cmeyelimo = New Rectangle(rmeyelimo.X, rmeyelimo.Bottom, rmeyelimo.Width, rf.Bottom - 10 - rmeyelimo.Bottom)
        cdem = New Rectangle(rdem.X, rdem.Bottom, rdem.Width, rf.Bottom - 10 - rdem.Bottom)
        cmitsabatim = New Rectangle(rmitsabatim.X, rmitsabatim.Bottom, rmitsabatim.Width, rf.Bottom - 10 - rmitsabatim.Bottom)
        chatuch = New Rectangle(rhatuch.X, rhatuch.Bottom, rhatuch.Width, rf.Bottom - 10 - rhatuch.Bottom)
        cscherm75 = New Rectangle(rscherm75.X, rscherm75.Bottom, rscherm75.Width, rf.Bottom - 10 - rscherm75.Bottom)
        cscherm78sabam = New Rectangle(rscherm78sabam.X, rscherm78sabam.Bottom, rscherm78sabam.Width, rf.Bottom - 10 - rscherm78sabam.Bottom)
        cmalcevsabam = New Rectangle(rmalcevsabam.X, rmalcevsabam.Bottom, rmalcevsabam.Width, rf.Bottom - 10 - rmalcevsabam.Bottom)


        ' LineLimit makes DrawString show only lines that fit completely, so long header names
        ' wrapped in narrow columns are cut at a whole line instead of half-drawn.
        Dim srf As New StringFormat(StringFormatFlags.LineLimit)
        Dim pq As Pen = New Pen(Color.Black, 2)

        'riempie il rettangolo del titolo
        bgrad = New LinearGradientBrush(rtitolo, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        ' The gradient runs diagonally from light blue at the top-left to white, and is filled
        ' before the border so the border stays visible on top.
        g.FillRectangle(bgrad, rtitolo)
        bgrad.Dispose()

        'scrive titolo
        f = New Font("Times new roman", rtitolo.Height / 4, FontStyle.Regular, GraphicsUnit.Pixel)

        'imposto il centro del formato-stringa
        srf.Alignment = StringAlignment.Center
        srf.LineAlignment = StringAlignment.Center

        'imposto il rettangolo di output
        rtesto = New RectangleF(rtitolo.X, rtitolo.Y, rtitolo.Width, rtitolo.Height)

        'scrivo il titolo
        If gs_punpro = TipoProva.spt Then
            ' The title depends on the test type. For any gs_punpro other than spt or dp, the
            ' title box is left without text.
            g.DrawString("Risultati Angolo di Attrito per la prova S.P.T. [gradi]", f, bsfon, rtesto, srf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Angolo di Attrito per la prova D.P. [gradi]", f, bsfon, rtesto, srf)
        End If


        ' The title font is sized at a quarter of the title height in pixels, for example 15 px
        ' for a 60-pixel title. It is released here because the headers use a smaller one.
        f.Dispose()

        'disegno il rettangolo del titolo
        g.DrawRectangle(pq, rtitolo)

        'disegna intestazione
        f = New Font("Times new roman", rprofondita.Height / 6, FontStyle.Regular, GraphicsUnit.Pixel)
        pq.Dispose()
        pq = New Pen(Color.Black, 2)

        'scrive "DEMO" se la versione è una DEMO
        If g_dp.DemoAttiva Then
            ' rtesto still holds the title rectangle here, so the red notice is drawn at the
            ' bottom centre of the title box, below the centred title.
            srf.Alignment = StringAlignment.Center
            srf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", f, Brushes.Red, rtesto, srf)
        End If

        ' Alignment is reset to centred because the demo branch may have changed it for the header
        ' texts that follow.
        srf.Alignment = StringAlignment.Center
        srf.LineAlignment = StringAlignment.Center

        'scrive intestazione prof
        rtesto = New RectangleF(rprofondita.X, rprofondita.Y, rprofondita.Width, rprofondita.Height)
        g.DrawString("Quote", f, bsfon, rtesto, srf)


        g.DrawRectangle(pq, rprofondita)


        'scrive intestazione resistenza di base spt
        rtesto = New RectangleF(rshioifukudaresistenzabase.X, rshioifukudaresistenzabase.Y, rshioifukudaresistenzabase.Width, rshioifukudaresistenzabase.Height)
        g.DrawString("Shioi & Fukuni RBS", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rshioifukudaresistenzabase)
        rtesto = New RectangleF(rshifjnr.X, rshifjnr.Y, rshifjnr.Width, rshifjnr.Height)
        g.DrawString("Shioi & Fukuni JNR", f, bsfon, rtesto, srf)


        g.DrawRectangle(pq, rshifjnr)
        rtesto = New RectangleF(rpeckhanthor.X, rpeckhanthor.Y, rpeckhanthor.Width, rpeckhanthor.Height)
        g.DrawString("Peck, Hansen & Thorburn", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rpeckhanthor)
        rtesto = New RectangleF(rowaiwasadame.X, rowaiwasadame.Y, rowaiwasadame.Width, rowaiwasadame.Height)
        g.DrawString("Owasaki & Iwasaki", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rowaiwasadame)
        rtesto = New RectangleF(rsowlimo.X, rsowlimo.Y, rsowlimo.Width, rsowlimo.Height)
        g.DrawString("Sowers", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rsowlimo)
        rtesto = New RectangleF(rmeyesaba.X, rmeyesaba.Y, rmeyesaba.Width, rmeyesaba.Height)
        g.DrawString("Meyerhof (<5% limo)", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rmeyesaba)
        rtesto = New RectangleF(rmeyelimo.X, rmeyelimo.Y, rmeyelimo.Width, rmeyelimo.Height)
        g.DrawString("Meyerhof (>5% limo)", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rmeyelimo)
        rtesto = New RectangleF(rdem.X, rdem.Y, rdem.Width, rdem.Height)
        g.DrawString("De Mello", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rdem)
        rtesto = New RectangleF(rmitsabatim.X, rmitsabatim.Y, rmitsabatim.Width, rmitsabatim.Height)
        g.DrawString("Mitchell", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rmitsabatim)
        rtesto = New RectangleF(rhatuch.X, rhatuch.Y, rhatuch.Width, rhatuch.Height)
        g.DrawString("Hatanaka & Uchida", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rhatuch)
        rtesto = New RectangleF(rscherm75.X, rscherm75.Y, rscherm75.Width, rscherm75.Height)
        g.DrawString("Schmertmann 1975", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rscherm75)
        rtesto = New RectangleF(rscherm78sabam.X, rscherm78sabam.Y, rscherm78sabam.Width, rscherm78sabam.Height)
        g.DrawString("Schmertmann 1978", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rscherm78sabam)
        rtesto = New RectangleF(rmalcevsabam.X, rmalcevsabam.Y, rmalcevsabam.Width, rmalcevsabam.Height)
        g.DrawString("Malcev", f, bsfon, rtesto, srf)

        g.DrawRectangle(pq, rmalcevsabam)


        ' With no result rows nothing can be scaled: the pixel scale below reads gs_risz(gs_numris
        ' - 1). So a red notice in a 200-pixel box across the full table width replaces the
        ' columns, and every object created so far is disposed before leaving.
        If gs_numris <= 0 Then
            rtesto = New RectangleF(rprofondita.X, rprofondita.Bottom, rtitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", f, Brushes.Red, rtesto, srf)
            g.DrawRectangle(pq, Rectangle.Round(rtesto))
            f.Dispose()
            pq.Dispose()
            bsfon.Dispose()
            pc.Dispose()
            srf.Dispose()
            Exit Sub
        End If


        ' The header font and pen are released here. A fresh pen is created again before the
        ' column borders are drawn.
        f.Dispose()
        pq.Dispose()

        'calcolo altezza piano spalla in pixels
        SpessFasc = cprofondita.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)

        ' Depth labels use a fixed 15-pixel font whatever the image size. Near alignment puts each
        ' label at the top of its band, level with its depth.
        f = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        'imposto il centro del formato-stringa 
        srf.Alignment = StringAlignment.Center
        srf.LineAlignment = StringAlignment.Near

        ' In this mode every depth gets a label and a ruling line. Depths decrease with the index,
        ' so (gs_risz(0) - gs_risz(i)) * SpessFasc is the band's offset down from the column top.
        If gs_pundov = TipoOrizz.cpass Then
            'disegno le quote
            For i = 0 To gs_numris - 1
                'scrivo su carta i numeri relativi alle quote
                If i <> gs_numris - 1 Then
                    ' A band reaches down to the next depth. The last band is one gs_pascal tall,
                    ' which ends it exactly at the column bottom: in the example, 4.8*100 +
                    ' 0.2*100 = 500.
                    rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, ((gs_risz(i) - gs_risz(i + 1)) * SpessFasc))
                Else
                    rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, (gs_pascal * SpessFasc))
                End If
                ' N2 formats with two decimals and the current culture's separators.
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, bsfon, rtesto, srf)
                ' The separator line is drawn along the band's bottom edge, so the lines mark
                ' where each labelled interval ends.
                g.DrawLine(pc, rtesto.Left, rtesto.Bottom, rtesto.Right, rtesto.Bottom)
            Next
        ElseIf gs_pundov = 1 Then
            'disegnamo il dettagli delle quote
            If gs_pascal > 0.5 Then
                For i = 0 To gs_numris - 1
                    'scrivo su carta i numeri relativi alle quote 
                    If i <> gs_numris - 1 Then
                        rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, ((gs_risz(i) - gs_risz(i + 1)) * SpessFasc))
                    Else
                        rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, (gs_pascal * SpessFasc))
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, bsfon, rtesto, srf)
                    g.DrawLine(pc, rtesto.Left, rtesto.Bottom, rtesto.Right, rtesto.Bottom)
                Next
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                For i = 0 To gs_numris - 1
                    'scrivo su carta i numeri relativi alle quote
                    If i Mod 4 = 0 Then
                        If i = 0 Then
                            ' The first band spans four steps down to gs_risz(4). If there are
                            ' fewer than five rows, it runs to one step below the last depth, the
                            ' column bottom. Example: three rows 0, -0.5 and -1.0 with step 0.5
                            ' give a band from 0 to -1.5.
                            rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, ((gs_risz(i) - If(i + 4 < gs_numris, gs_risz(i + 4), gs_risz(gs_numris - 1) - gs_pascal)) * SpessFasc))
                        ElseIf i <> gs_numris - 1 Then 'nel caso le coordinate non siano l'ultimo strato 
                            rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, ((gs_risz(i - 3) - gs_risz(i + 1)) * SpessFasc))
                        Else
                            rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, (gs_pascal * SpessFasc))
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, bsfon, rtesto, srf)
                        g.DrawLine(pc, rtesto.Left, rtesto.Bottom, rtesto.Right, rtesto.Bottom)
                    End If
                Next
            ElseIf gs_pascal = 0.1 Then
                For i = 0 To gs_numris - 1
                    'scrivo su carta i numeri relativi alle quote
                    If i Mod 5 = 0 Then
                        If i = 0 Then
                            ' Same as the four-step case but spanning five rows: to gs_risz(5), or
                            ' to one step below the last depth when fewer than six rows exist.
                            rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, ((gs_risz(i) - If(i + 5 < gs_numris, gs_risz(i + 5), gs_risz(gs_numris - 1) - gs_pascal)) * SpessFasc))
                        ElseIf i <> gs_numris - 1 Then 'nel caso le coordinate non siano l'ultimo strato 
                            rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, ((gs_risz(i - 4) - gs_risz(i + 1)) * SpessFasc))
                        Else
                            rtesto = New RectangleF(cprofondita.Left, cprofondita.Top + ((gs_risz(0) - gs_risz(i)) * SpessFasc), cprofondita.Width, (gs_pascal * SpessFasc))
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, bsfon, rtesto, srf)
                        g.DrawLine(pc, rtesto.Left, rtesto.Bottom, rtesto.Right, rtesto.Bottom)
                    End If
                Next
            End If
        End If


        f.Dispose()
        ' The border of the depth column is drawn after its labels and lines so it frames them.
        pq = New Pen(Color.Black, 2)
        g.DrawRectangle(pq, cprofondita)

        'disegna rectangle angolo di attrito shioifukurresistenzabase
        If gs_spt_fi_shifukrbs Then
            ' Each method column follows the same pattern. If the method's flag is set, its result
            ' array is plotted into the column in a colour from Col.Arcobaleno15, picked by index
            ' and by gs_spt_fi_scuro. Otherwise a placeholder is drawn. The border is drawn after
            ' the fill so it is not covered.
            DisegnaGrafico(gs_risspt_fi_shifukrbs, cshioifukudaresistenzabase, g, Col.Arcobaleno15(0, gs_spt_fi_scuro, False))
        Else
            DisegnaGraficoNonDisponibile(cshioifukudaresistenzabase, g)
        End If

        g.DrawRectangle(pq, cshioifukudaresistenzabase)

        'disegna rectangle angolo di attrito shioifukur jnr
        If gs_spt_fi_shifukjnr Then
            DisegnaGrafico(gs_risspt_fi_shifukjnr, cshifjnr, g, Col.Arcobaleno15(1, gs_spt_fi_scuro, False))
        Else
            DisegnaGraficoNonDisponibile(cshifjnr, g)
        End If
        g.DrawRectangle(pq, cshifjnr)

        'disegna rectangle angolo di attrito pavkman thorburn
        If gs_spt_fi_peckhan Then
            DisegnaGrafico(gs_risspt_fi_peckhan, cpeckhanthor, g, Col.Arcobaleno15(2, gs_spt_fi_scuro, False))
        Else
            DisegnaGraficoNonDisponibile(cpeckhanthor, g)
        End If
        g.DrawRectangle(pq, cpeckhanthor)

        'disegna rectangle angolo di attrito owaiwa e sadame
        If gs_spt_fi_owaiwa Then
            ' Methods with a second flag take three states: not computed, computed but shown with
            ' DisegnaGraficoNoSabbia when that flag is off, or plotted normally.
            If gs_spt_fiowaiwa_sisab Then
                DisegnaGrafico(gs_risspt_fi_owaiwa, cowaiwasadame, g, Col.Arcobaleno15(4, gs_spt_fi_scuro, False))
            Else
                DisegnaGraficoNoSabbia(cowaiwasadame, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(cowaiwasadame, g)
        End If
        g.DrawRectangle(pq, cowaiwasadame)

        'disegna rectangle angolo di attrito sowers/limo
        If gs_spt_fi_sowers Then
            If gs_spt_fisowers_sisab Then
                DisegnaGrafico(gs_risspt_fi_sowers, csowlimo, g, Col.Arcobaleno15(5, gs_spt_fi_scuro, False))
            Else
                DisegnaGraficoNoSabbia(csowlimo, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(csowlimo, g)
        End If
        g.DrawRectangle(pq, csowlimo)


        'disegna rectangle angolo di attrito meyerhoef con meno del 5%
        If gs_spt_fi_meyer1 Then
            If gs_spt_fimeyer1_sisab Then
                DisegnaGrafico(gs_risspt_fi_meyer1, cmeyesaba, g, Col.Arcobaleno15(6, gs_spt_fi_scuro, False))
            Else
                DisegnaGraficoNoSabbia(cmeyesaba, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(cmeyesaba, g)
        End If
        g.DrawRectangle(pq, cmeyesaba)

        'disegna rectangle angolo di attrito meyerhoef con piu del 5%
        If gs_spt_fi_meyer2 Then
            If gs_spt_fimeyer2_sisab Then
                DisegnaGrafico(gs_risspt_fi_meyer2, cmeyelimo, g, Col.Arcobaleno15(7, gs_spt_fi_scuro, False))
            Else
                DisegnaGraficoNoSabbia(cmeyelimo, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(cmeyelimo, g)
        End If
        g.DrawRectangle(pq, cmeyelimo)


        'disegna rectangle angolo di attrito de mello
        If gs_spt_fi_demello Then
            DisegnaGrafico(gs_risspt_fi_demello, cdem, g, Col.Arcobaleno15(8, gs_spt_fi_scuro, False))
        Else
            DisegnaGraficoNonDisponibile(cdem, g)
        End If
        g.DrawRectangle(pq, cdem)

        'disegna rectangle angolo di attrito mitchell
        If gs_spt_fi_mitchel Then
            ' Mitchell's second flag is gs_spt_fimitche_siint. When it is off,
            ' DisegnaGraficoNoGrafico fills the column instead of DisegnaGraficoNoSabbia.
            If gs_spt_fimitche_siint Then
                DisegnaGrafico(gs_risspt_fi_mitchel, cmitsabatim, g, Col.Arcobaleno15(9, gs_spt_fi_scuro, False))
            Else
                DisegnaGraficoNoGrafico(cmitsabatim, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(cmitsabatim, g)
        End If
        g.DrawRectangle(pq, cmitsabatim)

        'disegna rectangle angolo di attrito hatuch
        If gs_spt_fi_hatuch Then
            DisegnaGrafico(gs_risspt_fi_hatuch, chatuch, g, Col.Arcobaleno15(10, gs_spt_fi_scuro, False))
        Else
            DisegnaGraficoNonDisponibile(chatuch, g)
        End If
        g.DrawRectangle(pq, chatuch)

        'disegna rectangle angolo di attrito scherm 75
        If gs_spt_fi_schmer75 Then
            DisegnaGrafico(gs_risspt_fi_schmer75, cscherm75, g, Col.Arcobaleno15(11, gs_spt_fi_scuro, False))
        Else
            DisegnaGraficoNonDisponibile(cscherm75, g)
        End If
        g.DrawRectangle(pq, cscherm75)

        'disegna rectangle angolo di attrito scherm 78
        If gs_spt_fi_schmer78 Then
            If gs_spt_fischm78_sisab Then
                DisegnaGrafico(gs_risspt_fi_schmer78, cscherm78sabam, g, Col.Arcobaleno15(12, gs_spt_fi_scuro, False))
            Else
                DisegnaGraficoNoSabbia(cscherm78sabam, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(cscherm78sabam, g)
        End If
        g.DrawRectangle(pq, cscherm78sabam)

        'disegna rectangle angolo di attrito mal cev
        If gs_spt_fi_malcev Then
            If gs_spt_fimalcev_sisab Then
                DisegnaGrafico(gs_risspt_fi_malcev, cmalcevsabam, g, Col.Arcobaleno15(13, gs_spt_fi_scuro, False))
            Else
                DisegnaGraficoNoSabbia(cmalcevsabam, g)
            End If
        Else
            DisegnaGraficoNonDisponibile(cmalcevsabam, g)
        End If
        g.DrawRectangle(pq, cmalcevsabam)

        ' Releases the objects created at the start and the column border pen. The depth-label
        ' font was disposed above.
        bsfon.Dispose()
        pc.Dispose()
        pq.Dispose()
        srf.Dispose()
    End Sub


    ''' <summary>
    ''' Renders the table through DisegnaSptFi_1 onto a new lar x alt bitmap and saves it as JPEG at
    ''' nf. Finally releases the Graphics and bitmap even if drawing or saving throws.
    ''' </summary>
    Public Sub SalvaDisegnoSptFi_1(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bm As New Bitmap(lar, alt)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim rettangolo As Rectangle
        Try
        ' JPEG has no alpha channel, so the canvas is cleared to white to give the image a white
        ' background wherever nothing is drawn.
        g.Clear(Color.White)
        ' The drawing gets the whole bitmap as its area; the layout keeps its own 10-pixel margins
        ' inside it.
        rettangolo = New Rectangle(0, 0, bm.Width, bm.Height)

        DisegnaSptFi_1(g, rettangolo)

        bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            g.Dispose()
            bm.Dispose()
        End Try
    End Sub

    Public Sub SalvaDisegnoSptFi_2(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bm As New Bitmap(lar, alt)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim rettangolo As Rectangle
        g.Clear(Color.White)
        rettangolo = New Rectangle(0, 0, bm.Width, bm.Height)

        DisegnaSptFi_2(g, rettangolo)
        ' The Graphics is released before saving so all drawing on the bitmap is finished. The
        ' bitmap itself stays alive until after Save.
        g.Dispose()

        bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        bm.Dispose()
    End Sub

    ''' <summary>
    ''' Same sequence as the other save routines, using the table drawing above: a white lar x alt
    ''' bitmap, drawn over its full area, then saved as JPEG to nf.
    ''' </summary>
    Public Sub SalvaDisegnoSptFi_1e2(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bm As New Bitmap(lar, alt)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim rettangolo As Rectangle
        g.Clear(Color.White)
        rettangolo = New Rectangle(0, 0, bm.Width, bm.Height)

        ' The full-bitmap rectangle is passed so the table's fractions of width and height scale
        ' with lar and alt.
        DisegnaSptFi_1e2(g, rettangolo)
        g.Dispose()

        bm.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        bm.Dispose()
    End Sub

End Module

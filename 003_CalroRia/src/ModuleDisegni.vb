' Draws the pictures and colours the program needs. It loads images embedded in the assembly, fits
' images into rectangles, paints a title panel with the job data held in Module1_grc, renders
' stereogram and density charts into JPEG files, and builds a 2D section of a sliding block into a
' CAD drawing through ICadDisegno. The save routines share one sequence: a white bitmap,
' QuadratoStereogramma to size the chart, calls into ModuleStereogramma or ModuleDensita, then
' disposal of the Graphics before the file is written. DisegnaStab2D first calls calcolaPunti2D
' and calcolaFS; everything it adds afterwards uses the four points from the first and the st2d_fs
' values read after the second.
Imports System.Math
Imports System.IO
Imports System.Reflection
Imports MideVan

Module ModuleDisegni

    'Determina il rapporto immagine larg/alt per il disegno dei riquadri dei testi
    Private Const rap_casellatesto_alt As Single = (0.25 / 3)

    Public Function ImmagineSfondo() As System.Drawing.Image
        ' Embedded resources are named with the root namespace prefix followed by the file name,
        ' so renaming either breaks the lookup: GetManifestResourceStream then returns Nothing and
        ' Image.FromStream raises an exception. The stream is not closed here because GDI+ needs
        ' it open for as long as the image lives.
        Dim assembly As Assembly = Assembly.GetExecutingAssembly
        Dim nomerisorsa As String = "CalroRia.sfondotrasp.gif"
        Dim stream As Stream = assembly.GetManifestResourceStream(nomerisorsa)
        Return Image.FromStream(stream, True)
    End Function

    Public Function LogoOmnia() As System.Drawing.Image
        ' Same lookup as ImmagineSfondo; DisegnaPrincipale falls back on this logo when the user's
        ' logo file is absent or fails, and disposes the result itself.
        Dim assembly As Assembly = Assembly.GetExecutingAssembly
        Dim nomerisorsa As String = "CalroRia.LogoMideVan.jpg"
        Dim stream As Stream = assembly.GetManifestResourceStream(nomerisorsa)
        Return Image.FromStream(stream, True)
    End Function

    Public Function LogoOmniaPiccolo() As System.Drawing.Image
        ' Smaller logo loaded the same way; the caller owns the returned image and must dispose
        ' it.
        Dim assembly As Assembly = Assembly.GetExecutingAssembly
        Dim nomerisorsa As String = "CalroRia.LogoMideVan3.jpg"
        Dim stream As Stream = assembly.GetManifestResourceStream(nomerisorsa)
        Return Image.FromStream(stream, True)
    End Function


    '*********************************
    'Disegna imagine centrata rispetto al rettangolo (si fa una proporzione rispetto allle larghezze)(mm)
    Public Sub DisegnaImmagineCentrata(ByVal g As Drawing.Graphics, ByVal img As Drawing.Image, ByVal ret As RectangleF)
        'Disegna una immagine in modo che stia centrata nel rettangolo
        Dim sch As New Drawing.RectangleF
        Dim rapa, rapl As Single
        Dim rap As Single
        ' Printed size in millimetres is pixels divided by dots per inch times 25.4, so each ratio
        ' compares the image's printed side with the target side. Taking the larger ratio makes
        ' the whole image fit, shrinking it when rap is above 1 and enlarging it when below.
        ' Example: 200x100 px at 100 dpi is 50.8x25.4 mm; in a 40x40 rectangle rapa is 0.635 and
        ' rapl 1.27, so rap is 1.27, giving 40x20 mm drawn 10 mm below the top.
        rapa = CSng(25.4 * img.Height / img.VerticalResolution) / ret.Height
        rapl = CSng(25.4 * img.Width / img.HorizontalResolution) / ret.Width
        rap = Math.Max(rapa, rapl)
        ' sch starts as a copy of ret, so the side whose ratio equals rap keeps the full length
        ' and a zero offset; only the other side is shifted.
        sch = New Drawing.RectangleF(ret.X, ret.Y, ret.Width, ret.Height)
        'larghezza centrata
        sch.Width = CSng(25.4 * img.Width / img.HorizontalResolution) / rap
        sch.X = sch.X + 0.5F * (ret.Width - sch.Width)
        'altezza centrata
        sch.Height = CSng(25.4 * img.Height / img.VerticalResolution) / rap
        sch.Y = sch.Y + 0.5F * (ret.Height - sch.Height)
        g.DrawImage(img, sch)
    End Sub
    'Disegna imagine centrata rispetto al rettangolo (si fa una proporzione rispetto allle larghezze)(pixel)
    Public Sub DisegnaImmagineCentrata(ByVal g As Drawing.Graphics, ByVal img As Drawing.Image, ByVal ret As Rectangle)
        'Disegna una immagine in modo che stia centrata nel rettangolo
        Dim sch As New Drawing.Rectangle
        Dim rapa, rapl As Single
        Dim rap As Single
        ' Pixel variant: the ratios use raw pixel counts and ignore resolution. Example: a 300x150
        ' image in a 100x100 rectangle gives rapa 1.5 and rapl 3, so rap is 3, the drawn size is
        ' 100x50 and the top edge moves down by 25.
        rapa = img.Height / ret.Height
        rapl = img.Width / ret.Width
        rap = Math.Max(rapa, rapl)
        sch = New Drawing.Rectangle(ret.X, ret.Y, ret.Width, ret.Height)
        'larghezza centrata
        sch.Width = img.Width / rap
        sch.X = sch.X + (ret.Width - sch.Width) \ 2
        'altezza centrata
        sch.Height = img.Height / rap
        sch.Y = sch.Y + (ret.Height - sch.Height) \ 2
        g.DrawImage(img, sch)
    End Sub

    Public Sub DisegnaPrincipale(ByVal g As Drawing.Graphics, ByVal rf As Rectangle, ByVal colsf As Color)
        Dim fo, fo2 As Drawing.Font
        Dim img As Image
        Dim pen As Pen
        Dim schr As Drawing.RectangleF
        Dim rett, rl, rl1, rl2, rl3, rl4, rl5, rl6 As Rectangle
        Dim rlr As New Rectangle
        ' The panel takes the right quarter of rf and its upper half. Its top row splits into the
        ' logo cell rl1 (a third of the width) and the company cell rl2. Below, rl3 to rl6 each
        ' take a sixth of the remaining height, and rlr runs down to rl.Bottom, absorbing the
        ' sixth share and any rounding. Example: rf 960x480 at the origin gives rl at x 720,
        ' 240x240; rl1 is 80x60 and rl2 160 wide; rows run 60-90, 90-120, 120-150, 150-180 and rlr
        ' 180-240.
        rl = New Rectangle(rf.X + CInt(3 * rf.Width / 4), rf.Y, rf.Width / 4, rf.Height / 2)
        rl1 = New Rectangle(rl.X, rl.Y, rl.Width / 3, rl.Height / 4)
        rl2 = New Rectangle(rl1.Right, rl1.Y, rl.Width - rl1.Width, rl1.Height)
        rl3 = New Rectangle(rl.X, rl1.Bottom, rl.Width, (rl.Height - rl1.Height) / 6)
        rl4 = New Rectangle(rl.X, rl3.Bottom, rl.Width, (rl.Height - rl1.Height) / 6)
        rl5 = New Rectangle(rl.X, rl4.Bottom, rl.Width, (rl.Height - rl1.Height) / 6)
        rl6 = New Rectangle(rl.X, rl5.Bottom, rl.Width, (rl.Height - rl1.Height) / 6)
        rlr = New Rectangle(rl.X, rl6.Bottom, rl.Width, rl.Bottom - rl6.Bottom)

        rett = New Rectangle(rl.X, rl.Y * 1.25, rl.Width / 3, rl.Height / 4)

        'disegna riquadri
        pen = New Pen(Color.Black, 2)
        ' Thick outer border of the whole panel, drawn before any cell content.
        pen.StartCap = Drawing2D.LineCap.Round
        pen.EndCap = Drawing2D.LineCap.Round
        g.DrawRectangle(pen, rl)
        pen.Dispose()

        'riquadro per logo
        g.FillRectangle(Brushes.White, rl1)
        ' The logo cell is painted white first, so a transparent or smaller logo shows white
        ' around it. A logo file that exists but cannot be loaded or drawn goes to the Catch and
        ' is replaced by the embedded logo.
        If IO.File.Exists(Module1_grc.dg_filogo) Then
            Try
                img = Drawing.Image.FromFile(Module1_grc.dg_filogo)
                DisegnaImmagineCentrata(g, img, rl1)
                img.Dispose()
            Catch ex As Exception
                'disegna immagine di default
                img = LogoOmnia()
                DisegnaImmagineCentrata(g, img, rl1)
                img.Dispose()
            End Try
        Else
            'disegna immagine di default
            img = LogoOmnia()
            DisegnaImmagineCentrata(g, img, rl1)
            img.Dispose()
        End If
        ' The logo border is drawn after the image so the picture cannot cover it.
        pen = New Pen(Color.Black, 2)
        pen.StartCap = Drawing2D.LineCap.Round
        pen.EndCap = Drawing2D.LineCap.Round
        g.DrawRectangle(pen, rl1)
        pen.Dispose()

        Dim sf As New Drawing.StringFormat
        Dim st As String
        ' Text is left-aligned and vertically centred. LineLimit keeps only lines that fit
        ' completely, and EllipsisCharacter marks cut text, so long values stay inside their cell.
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisCharacter
        sf.FormatFlags = StringFormatFlags.LineLimit
        ' Font sizes are in pixels and tied to the company cell height, so the text scales with
        ' rf. fo serves all six data cells; fo2 serves only the demo notice.
        fo = New Font("Arial", rl2.Height / 7, FontStyle.Bold, GraphicsUnit.Pixel)
        fo2 = New Font("Arial", rl2.Height / 6, FontStyle.Bold, GraphicsUnit.Pixel)
        ' This one-pixel pen outlines every data cell and the demo box, and is disposed only at
        ' the end.
        pen = New Pen(Color.Black, 1)
        g.DrawRectangle(pen, rl2)
        ' Each cell shows a label, a line break and the value from Module1_grc, with leading
        ' spaces acting as a left margin.
        st = "  Impresa: " & vbCrLf & "  " & Module1_grc.dg_impresa
        schr = New RectangleF(rl2.X, rl2.Y, rl2.Width, rl2.Height)
        g.DrawString(st, fo, Brushes.Black, schr, sf)

        g.DrawRectangle(pen, rl3)
        st = "  Committente: " & vbCrLf & "  " & Module1_grc.dg_commit
        schr = New RectangleF(rl3.X, rl3.Y, rl3.Width, rl3.Height)
        g.DrawString(st, fo, Brushes.Black, schr, sf)

        g.DrawRectangle(pen, rl4)
        st = "  Località sito: " & vbCrLf & "  " & Module1_grc.dg_locsito
        schr = New RectangleF(rl4.X, rl4.Y, rl4.Width, rl4.Height)
        g.DrawString(st, fo, Brushes.Black, schr, sf)

        g.DrawRectangle(pen, rl5)
        st = "  Data rilievo: " & vbCrLf & "  " & Module1_grc.dg_dataril
        schr = New RectangleF(rl5.X, rl5.Y, rl5.Width, rl5.Height)
        g.DrawString(st, fo, Brushes.Black, schr, sf)

        g.DrawRectangle(pen, rl6)
        st = "  Operatore: " & vbCrLf & "  " & Module1_grc.dg_oper
        schr = New RectangleF(rl6.X, rl6.Y, rl6.Width, rl6.Height)
        g.DrawString(st, fo, Brushes.Black, schr, sf)

        g.DrawRectangle(pen, rlr)
        st = "  Caratteristiche del sito: " & vbCrLf & "  " & Module1_grc.dg_caratt
        schr = New RectangleF(rlr.X, rlr.Y, rlr.Width, rlr.Height)
        g.DrawString(st, fo, Brushes.Black, schr, sf)

        ' In demo mode the notice is drawn in red with the larger font, in a layout box taken from
        ' rlr with its Y scaled by 1.25; rett is outlined separately.
        If Module1_grc.g_dp.DemoAttiva Then
            g.DrawRectangle(pen, rett)
            st = "             Versione Demo"
            schr = New RectangleF(rlr.X, CInt(rlr.Y * 1.25), rlr.Width, rlr.Height)
            g.DrawString(st, fo2, Drawing.Brushes.Red, schr, sf)
        End If

        ' Every GDI object created here is released; the Graphics belongs to the caller and stays
        ' open.
        sf.Dispose()
        fo.Dispose()
        fo2.Dispose()
        pen.Dispose()
    End Sub

    Public Sub SalvaDisegnoGiaciture(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bm As Bitmap
        Dim g As Graphics
        Dim rl, rfon As Rectangle
        Dim larf As Integer

        ' Same sequence in all four save routines: a white bitmap of lar by alt pixels, chart
        ' geometry, drawing calls, then Graphics disposal before Save.
        bm = New Bitmap(lar, alt)
        g = Graphics.FromImage(bm)
        g.Clear(Color.White)

        rl = New Rectangle(0, 0, lar, alt)
        'Definisce la larghezza utile
        Dim rsx, rdx As Integer
        ' rl covers the whole bitmap. The values QuadratoStereogramma leaves in rsx, rdx and larf
        ' are passed unchanged to every later drawing call, so this call must come first.
        ModuleStereogramma.QuadratoStereogramma(rl, rsx, rdx, larf)
        ModuleStereogramma.DisegnaStereogrammaPolare(g, rsx, rdx, larf, False, Module1_grc.s_paster)
        ModuleStereogramma.DisegnaPoli(g, rsx, rdx, larf, False, -1)
        ' s_sc chooses between the semicircle and semi-ellipse routines, which receive the same
        ' arguments.
        If Module1_grc.s_sc Then
            ModuleStereogramma.DisegnaSemiCerchi(g, rsx, rdx, larf, -1, False)
        Else
            ModuleStereogramma.DisegnaSemiEllissi(g, rsx, rdx, larf, -1, False)
        End If

        ' The Graphics is released before saving so all drawing is finished on the bitmap. The
        ' Finally releases the bitmap even if Save throws, for instance on a bad path. The format
        ' is JPEG whatever extension nf has.
        g.Dispose()
        Try
            bm.Save(nf, Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            bm.Dispose()
        End Try
    End Sub

    Public Sub SalvaDisegnoPoli(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bm As Bitmap
        Dim g As Graphics
        Dim rl, rfon As Rectangle
        Dim larf As Integer

        bm = New Bitmap(lar, alt)
        g = Graphics.FromImage(bm)
        g.Clear(Color.White)

        rl = New Rectangle(0, 0, lar, alt)
        'Definisce la larghezza utile
        Dim rsx, rdx As Integer
        ModuleStereogramma.QuadratoStereogramma(rl, rsx, rdx, larf)
        ' Unlike SalvaDisegnoGiaciture, the net is drawn with the fixed value 10 instead of
        ' s_paster, and only the poles are added.
        ModuleStereogramma.DisegnaStereogrammaPolare(g, rsx, rdx, larf, False, 10)
        ModuleStereogramma.DisegnaPoli(g, rsx, rdx, larf, False, -1)
        g.Dispose()

        Try
            bm.Save(nf, Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            bm.Dispose()
        End Try
    End Sub

    Public Sub SalvaDisegnoDensita(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim bm As Bitmap
        Dim g As Graphics
        Dim rl, rfon As Rectangle
        Dim larf As Integer

        bm = New Bitmap(lar, alt)
        g = Graphics.FromImage(bm)
        g.Clear(Color.White)

        rl = New Rectangle(0, 0, lar, alt)
        'Definisce la larghezza utile
        Dim rsx, rdx As Integer
        ModuleStereogramma.QuadratoStereogramma(rl, rsx, rdx, larf)
        ' The net uses the same fixed 10; the density grid and its left and right legends follow,
        ' all sharing the chart geometry.
        ModuleStereogramma.DisegnaStereogrammaPolare(g, rsx, rdx, larf, False, 10)
        ModuleDensita.DisegnaReticolo(g, rsx, rdx, larf)
        ModuleDensita.LegendaDensitaSX(g, rsx, rdx, larf)
        ModuleDensita.LegendaDensitaDX(g, rsx, rdx, larf)
        g.Dispose()

        Try
            bm.Save(nf, Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            bm.Dispose()
        End Try
    End Sub

    Public Sub SalvaDisegnoMarkland(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer, ByVal ind As Integer)
        Dim bm As Bitmap
        Dim g As Graphics
        Dim rl As Rectangle
        Dim larf As Integer

        bm = New Bitmap(lar, alt)
        g = Graphics.FromImage(bm)
        g.Clear(Color.White)

        rl = New Rectangle(0, 0, lar, alt)
        'Definisce la larghezza utile
        Dim rsx, rdx As Integer
        ModuleStereogramma.QuadratoStereogramma(rl, rsx, rdx, larf)
        ' The net uses s_paster as in SalvaDisegnoGiaciture; ind is passed through to
        ' DisegnaSemiCerchi_Markland together with 0 and True.
        ModuleStereogramma.DisegnaStereogrammaPolare(g, rsx, rdx, larf, False, Module1_grc.s_paster)
        ModuleStereogramma.DisegnaSemiCerchi_Markland(g, rsx, rdx, larf, 0, True, ind)
        g.Dispose()

        Try
            bm.Save(nf, Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            bm.Dispose()
        End Try
    End Sub

    'Determina il colore da usare per i disegni a colori
    Public Function ColoreDisegni(ByVal ind As Integer) As Drawing.Color
        Dim c_rosso, c_verde, c_blu As Integer
        ' The palette repeats every 16 indices, so 17 gives 1, pure red. Mod keeps the sign of
        ' ind, so a negative index matches no branch, the three components stay 0 and the result
        ' is black.
        ind = ind Mod 16
        If ind = 0 Then
            c_rosso = 255
            c_verde = 0
            c_blu = 255
        ElseIf ind = 1 Then
            c_rosso = 255
            c_verde = 0
            c_blu = 0
        ElseIf ind = 2 Then
            c_rosso = 150
            c_verde = 0
            c_blu = 150
        ElseIf ind = 3 Then
            c_rosso = 255
            c_verde = 128
            c_blu = 0
        ElseIf ind = 4 Then
            c_rosso = 0
            c_verde = 0
            c_blu = 255
        ElseIf ind = 5 Then
            c_rosso = 113
            c_verde = 255
            c_blu = 184
        ElseIf ind = 6 Then
            c_rosso = 140
            c_verde = 140
            c_blu = 140
        ElseIf ind = 7 Then
            c_rosso = 0
            c_verde = 255
            c_blu = 0
        ElseIf ind = 8 Then
            c_rosso = 85
            c_verde = 194
            c_blu = 253
        ElseIf ind = 9 Then
            c_rosso = 174
            c_verde = 174
            c_blu = 255
        ElseIf ind = 10 Then
            c_rosso = 255
            c_verde = 255
            c_blu = 0
        ElseIf ind = 11 Then
            c_rosso = 213
            c_verde = 0
            c_blu = 106
        ElseIf ind = 12 Then
            c_rosso = 215
            c_verde = 75
            c_blu = 245
        ElseIf ind = 13 Then
            c_rosso = 0
            c_verde = 168
            c_blu = 168
        ElseIf ind = 14 Then
            c_rosso = 254
            c_verde = 169
            c_blu = 222
        ElseIf ind = 15 Then
            c_rosso = 0
            c_verde = 102
            c_blu = 50
        End If
        ' Alpha is fixed at 255, so every palette colour is opaque.
        Return Color.FromArgb(255, c_rosso, c_verde, c_blu)
    End Function

    'Determina i colori della scala in base ad un valore variabile
    Public Function ColoreScala(ByVal vmax As Double, ByVal vmin As Double, ByVal v As Double) As Drawing.Color
        Dim color As Drawing.Color
        ' Values at or above vmax get dark red with alpha 190 before any division is attempted.
        If v >= vmax Then
            Return Drawing.Color.FromArgb(190, 226, 24, 60)
        End If
        ' The position of v within vmin..vmax is cut into ten bands. With vmin 0 and vmax 100, v
        ' 37 gives Floor(3.7) = 3, aquamarine. Alpha falls from 230 to 185 as the band rises. Band
        ' 0 and values below vmin, which give a negative band, match no returning Case and end
        ' with the default Color, whose components are all zero, so they come out fully
        ' transparent.
        Select Case CInt(System.Math.Floor(10 * (v - vmin) / (vmax - vmin)))
            Case 0
            Case 1
                Return Drawing.Color.FromArgb(230, 181, 90, 245) 'Viola
            Case 2
                Return Drawing.Color.FromArgb(220, 9, 121, 247) 'Blu
            Case 3
                Return Drawing.Color.FromArgb(215, 18, 237, 204) 'Acquamarina
            Case 4
                Return Drawing.Color.FromArgb(210, 5, 195, 115) 'Verde
            Case 5
                Return Drawing.Color.FromArgb(205, 72, 234, 26) 'Verde chiaro
            Case 6
                Return Drawing.Color.FromArgb(200, 245, 234, 14) 'Giallo
            Case 7
                Return Drawing.Color.FromArgb(190, 255, 130, 66) 'Arancione
            Case 8
                Return Drawing.Color.FromArgb(185, 255, 66, 66) 'Rosso chiaro
            Case 9
                Return Drawing.Color.FromArgb(185, 226, 24, 60) 'Rosso scuro
        End Select
        Return color
    End Function

    'Disegna lo stabilimeto 2D
    Public Sub DisegnaStab2D(ByVal dis As MideVan.ICadDisegno, _
                             ByVal info As Boolean, _
                             ByVal quote As Boolean, _
                             ByVal riempimenti As Boolean, _
                             ByVal scritte As Boolean)
        dis.SvuotaLivelliEStili()
        Dim i As Integer
        Dim sts As String
        ' vers0 and vers1 are unit vectors turned by the sliding-plane and upper-plane
        ' inclinations, converted from degrees to radians; for example 30° becomes PI * 30 / 180,
        ' about 0.524.
        Dim vers0 As MideVan.G2dVettore = New MideVan.G2dVettore(1, 0)
        vers0.Ruota(PI * st2d_inc_psci / 180)
        Dim vers1 As MideVan.G2dVettore = New MideVan.G2dVettore(1, 0)
        vers1.Ruota(PI * st2d_inc_psup / 180)
        'Ora vers0 è paralleo al piano di scivolamento
        'ora vers1 è paralleo al piano superiore
        Dim paux As G2dPunto
        Dim pu0, pu1, pl0, pl1 As G2dPunto
        'Poligono dei riempimenti da fare in un unico raggruppamento
        Dim pglr, pglr1 As G2dPoligono
        'Geometria del caso
        calcolaPunti2D(pu0, pu1, pl0, pl1, i)
        ' The four corners used by every shape below come from calcolaPunti2D just above.
        ' calcolaFS runs before the information text is built, and that text reads st2d_fs and,
        ' when SSM1_Si is set, the two kv values.
        calcolaFS()
        'Disegna stabilimento
        dis.AggiungiSegmento(pu0, pu0.Traslato(-0.5 * st2d_H, 0), "", Color.Black)
        dis.AggiungiSegmento(pl0, pl0.Traslato(0.5 * st2d_H, 0), "", Color.Black)
        dis.AggiungiSegmento(pu0, pu1, "", Color.Gray)
        dis.AggiungiSegmento(pu1, pl0, "", Color.Fuchsia)
        dis.AggiungiSegmento(pl0, pl1, "", Color.Maroon)
        dis.AggiungiSegmento(pl1, pu0, "", Color.Green)

        Dim cstile_colr, cstile_colr1, cstile_colgr As CadStileRetino
        Dim cstile_coltest, cstile_coltestG As CadStileTesto
        Dim cstiletrs As CadStileTratto
        'Disegno dei colori
        cstile_colr = dis.Stili.AggiungiStileRetino(False)
        cstile_colr.UsaRiempimento = True
        cstile_colr.Riempimento.Tipo = CadDatiTinta.TipoRetino.Grad_Lin
        cstile_colr.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(Color.Brown, 0.5)
        cstile_colr.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(Color.Brown, 0.1)
        cstile_colr.Riempimento.GradLinAngolo = 90
        cstile_colr1 = dis.Stili.AggiungiStileRetino(False)
        cstile_colr1.UsaRiempimento = True
        cstile_colr1.Riempimento.Tipo = CadDatiTinta.TipoRetino.Grad_Lin
        cstile_colr1.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(Color.Blue, 0.5)
        cstile_colr1.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(Color.Blue, 0.1)
        cstile_colr1.Riempimento.GradLinAngolo = 135
        cstile_colgr = dis.Stili.AggiungiStileRetino(False)
        cstile_colgr.UsaRiempimento = True
        cstile_colgr.Riempimento.Tipo = CadDatiTinta.TipoRetino.Grad_Lin
        cstile_colgr.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(Color.Gray, 0.8)
        cstile_colgr.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(Color.Gray, 0.1)
        cstile_colgr.Riempimento.GradLinAngolo = 45

        ' Two boxed text styles, created with 2 and 1, each with a black border and a white-smoke
        ' background. The first is used for the information box, the second for the edge labels.
        cstile_coltest = dis.Stili.AggiungiStileTesto(2, "Arial", True)
        cstile_coltest.UsaSfondo = True
        cstile_coltest.UsaBordo = True
        cstile_coltest.TrattoBordo.Spessore = 0.01
        cstile_coltest.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
        cstile_coltest.RiempimentoBordo.Colore = Color.Black
        cstile_coltest.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
        cstile_coltest.RiempimentoSfondo.Colore = Color.WhiteSmoke
        cstile_coltestG = dis.Stili.AggiungiStileTesto(1, "Arial", True)
        cstile_coltestG.UsaSfondo = True
        cstile_coltestG.UsaBordo = True
        cstile_coltestG.TrattoBordo.Spessore = 0.01
        cstile_coltestG.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
        cstile_coltestG.RiempimentoBordo.Colore = Color.Black
        cstile_coltestG.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
        cstile_coltestG.RiempimentoSfondo.Colore = Color.WhiteSmoke

        ' Thin black outline style shared by every filled polygon.
        cstiletrs = dis.Stili.AggiungiStileTratto(0.01, True)
        cstiletrs.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        cstiletrs.Riempimento.Colore = Color.Black
        cstiletrs.UsaRiempimento = True

        'poligono per i riempimenti
        pglr = New G2dPoligono
        ' The ground polygon starts half st2d_H left of pu0, drops a quarter st2d_H, runs across
        ' to half st2d_H right of pl0 and rises to pl0's level. It then returns through pl0, pl1
        ' and pu0, wrapping the mass under the block without covering the block itself. Example:
        ' pu0 at (0,0) and st2d_H 100 give the first two vertices (-50,0) and (-50,-25).
        pglr.Aggiungi(pu0.Traslato(-0.5 * st2d_H, 0))
        pglr.Aggiungi(pglr.Vertice(0).Traslato(0, -0.25 * st2d_H))
        pglr.Aggiungi(New G2dPunto(pl0.Traslato(0.5 * st2d_H, 0).x, pglr.Vertice(1).y))
        pglr.Aggiungi(New G2dPunto(pl0.Traslato(0.5 * st2d_H, 0)))
        pglr.Aggiungi(pl0)
        pglr.Aggiungi(pl1)
        pglr.Aggiungi(pu0)
        If riempimenti Then
            dis.AggiungiPoligono(pglr, "", Color.Yellow, cstiletrs.Indice, cstile_colr.Indice)
        End If
        'poligono per la geotecnica
        pglr1 = New G2dPoligono
        ' The block polygon also supplies the Area and Baricentro used for the information text.
        pglr1.Aggiungi(pu0)
        pglr1.Aggiungi(pu1)
        pglr1.Aggiungi(pl0)
        pglr1.Aggiungi(pl1)
        If riempimenti Then
            dis.AggiungiPoligono(pglr1, "", Color.Yellow, cstiletrs.Indice, cstile_colgr.Indice)
        End If
        'Informazioni
        If SSM1_Si Then
            ' Area is divided by 10000 to report square metres, which fits coordinates in
            ' centimetres; the weight multiplies the raw area by st2d_gamma. The two extra FS
            ' lines appear only when SSM1_Si is set.
            sts = "- Area = " & Math.Round(pglr1.Area / 10000).ToString & " mq" & vbCrLf & _
                  "- Peso = " & Math.Round(pglr1.Area * st2d_gamma, 1).ToString & " kN/m" & vbCrLf & _
                  "FS = " & Math.Round(st2d_fs, 3).ToString & vbCrLf & _
                  "FS (kv+)= " & Math.Round(st2d_fs_ssm_kvSu, 3).ToString & vbCrLf & _
                  "FS (kv-)= " & Math.Round(st2d_fs_ssm_kvGiu, 3).ToString
        Else
            sts = "- Area = " & Math.Round(pglr1.Area / 10000).ToString & " mq" & vbCrLf & _
                  "- Peso = " & Math.Round(pglr1.Area * st2d_gamma, 1).ToString & " kN/m" & vbCrLf & _
                  "FS = " & Math.Round(st2d_fs, 3).ToString
        End If

        ' The information text is centred on the block's centroid.
        If info Then dis.AggiungiTesto(pglr1.Baricentro, sts, 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Centro), "", Color.Black, cstile_coltest.Indice)
        'Disegna acque a monte
        If st2d_Zw > 0 Then
            ' With st2d_Zw above zero, two water triangles are drawn. One sits at pl1 with legs of
            ' Zw along the axes. The other joins pl1 and pu0 to paux, the point Zw away from pl1
            ' at right angles to the sliding plane. vers0 is cloned because Ruota270a turns the
            ' vector in place, and the sliding-plane dimension later still needs vers0 unrotated.
            dis.AggiungiSegmento(pl1, pl1.Traslato(st2d_Zw, 0), "", System.Drawing.Color.Blue)
            dis.AggiungiSegmento(pl1.Traslato(0, st2d_Zw), pl1.Traslato(st2d_Zw, 0), "", System.Drawing.Color.Blue)
            paux = Nothing
            Dim vzw As MideVan.G2dVettore = Nothing
            vzw = vers0.Clone
            vzw.Ruota270a()
            vzw.Modulo = st2d_Zw
            paux = pl1.Traslato(vzw)
            dis.AggiungiSegmento(pu0, paux, "", System.Drawing.Color.Blue)
            dis.AggiungiSegmento(pl1, paux, "", System.Drawing.Color.Blue)
            'poligono per l'acqua a monte
            pglr = New G2dPoligono
            pglr.Aggiungi(pl1)
            pglr.Aggiungi(paux)
            pglr.Aggiungi(pu0)
            If riempimenti Then
                dis.AggiungiPoligono(pglr, "", Color.Yellow, cstiletrs.Indice, cstile_colr1.Indice)
            End If
            'poligono per l'acqua a monte
            pglr = New G2dPoligono
            pglr.Aggiungi(pl1)
            pglr.Aggiungi(pl1.Traslato(st2d_Zw, 0))
            pglr.Aggiungi(pl1.Traslato(0, st2d_Zw))
            If riempimenti Then
                dis.AggiungiPoligono(pglr, "", Color.Yellow, cstiletrs.Indice, cstile_colr1.Indice)
            End If
        End If

        'Disegna il carico
        Dim cvst As MideVan.CadStileVettore
        ' The load arrow is drawn only when st2d_f is set. The vector style works in points with
        ' minimum and maximum shaft length both 150, so the arrow keeps the same on-screen length
        ' whatever st2d_f_int is. The intensity appears in the label with one decimal in the
        ' current culture's format, so 12.345 shows as 12.3.
        If st2d_f Then
            cvst = dis.Stili.AggiungiStileVettore("Ntesta", 20, "Arial", True)
            cvst.DimensioniStile = MideVan.Cad.DimensioniStile.InPunti
            cvst.UsaLunghezzaMinAsta = True
            cvst.LunghezzaMinAsta = 150
            cvst.UsaLunghezzaMaxAsta = True
            cvst.LunghezzaMaxAsta = 150
            cvst.Asta.Spessore = 3.5
            cvst.DimensioniPuntaFreccia = 13

            ' The direction starts from the vector between pu1 and pu0. It is turned by the load
            ' inclination in radians plus PI, and its length is then set to the intensity. The
            ' arrow is applied at the point PuntoMedio gives for pu0, pu1 and 0.4.
            Dim v As G2dVettore = New G2dVettore(pu1, pu0)
            v.Ruota(-st2d_f_inc * PI / 180 + System.Math.PI)
            Dim p2 As G2dPunto = New G2dPunto()
            p2 = MideVan.G2d.PuntoMedio(pu0, pu1, 0.4)
            v.Modulo = st2d_f_int
            Dim scarico As String = $"{st2d_f_int:N1} kN/m"
            dis.AggiungiVettore(p2, v, False, scarico, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Sopra), "", Color.Red, cvst.Indice)
        End If

        'Disegna le quote
        If quote Then
            'Disegna le quote
            Dim cst As MideVan.CadStileQuota
            ' Dimension style: arrowheads of 1.5, extension lines offset 100, and values shown
            ' with no decimals.
            cst = dis.Stili.AggiungiStileQuota(2, "Arial", True)
            cst.DisegnaSoloTesto = False
            cst.StilePuntaFreccia = MideVan.Cad.TipoPuntaFreccia.Chiusa_30_deg
            cst.Estensione.Spessore = 5
            cst.DistanzaEstensione = 100
            cst.DimensioniPuntaFreccia = 1.5
            cst.UsaBordoTesto = False
            cst.UsaSfondoTesto = False
            cst.RiempimentoSfondoTesto.Colore = System.Drawing.Color.AliceBlue
            cst.AdattaTesto = True
            cst.NumeroDecimali = 0
            ' The height st2d_H is dimensioned from pu0 and placed 50 to the left. The water
            ' height sits Zw + 50 right of pl1 and the tension joint Zw + 125, keeping them 75
            ' apart. The sliding plane is offset at right angles by the larger of Zw + 50 and 100
            ' to clear the water triangle, and the upper plane by 100 along vers1 turned 90°.
            dis.AggiungiQuota(pu0, pu0.Traslato(0, st2d_H), pu0.Traslato(-50, 0), MideVan.Cad.TipoQuota.Allineata, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Sopra), "", Color.Blue)
            If st2d_Zw > 0 Then
                dis.AggiungiQuota(pl1, pl1.Traslato(0, st2d_Zw), pl1.Traslato(st2d_Zw + 50, 0), MideVan.Cad.TipoQuota.Allineata, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Sopra), "", Color.Blue)
            End If
            If st2d_Z > 0 Then
                dis.AggiungiQuota(pl1, pl0, pl1.Traslato(st2d_Zw + 125, 0), MideVan.Cad.TipoQuota.Allineata, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Sopra), "", Color.Blue)
            End If

            dis.AggiungiQuota(pu0, pl1, pu0 + System.Math.Max(st2d_Zw + 50, 100) * vers0.Ruotato270a, MideVan.Cad.TipoQuota.Allineata, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Sopra), "", Color.Blue)
            dis.AggiungiQuota(pu1, pl0, pu1 + 100 * vers1.Ruotato90a, MideVan.Cad.TipoQuota.Allineata, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Sopra), "", Color.Blue)

        End If
        'Disegna le scritte
        If scritte Then

            ' Labels are centred at each edge's midpoint and rotated by that edge's inclination in
            ' radians, so they run along their lines. The joint label is turned PI/2 and appears
            ' only when st2d_Z is above zero.
            dis.AggiungiTesto(MideVan.G2d.PuntoMedio(pu0, pu1, 0.5), "fronte (" & st2d_inc_fr.ToString() & "°)", st2d_inc_fr * PI / 180, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Centro), "", Color.Black, cstile_coltestG.Indice)
            dis.AggiungiTesto(MideVan.G2d.PuntoMedio(pu0, pl1, 0.5), "piano di scivolamento (" & st2d_inc_psci.ToString() & "°)", st2d_inc_psci * PI / 180, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Centro), "", Color.Black, cstile_coltestG.Indice)
            dis.AggiungiTesto(MideVan.G2d.PuntoMedio(pu1, pl0, 0.5), "piano superiore (" & st2d_inc_psup.ToString() & "°)", st2d_inc_psup * PI / 180, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Centro), "", Color.Black, cstile_coltestG.Indice)
            If st2d_Z > 0 Then
                dis.AggiungiTesto(MideVan.G2d.PuntoMedio(pl1, pl0, 0.5), "giunto di trazione", PI / 2, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Centro), "", Color.Black, cstile_coltestG.Indice)
            End If
        End If
    End Sub

End Module

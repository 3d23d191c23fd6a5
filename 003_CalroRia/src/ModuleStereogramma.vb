' Draws a polar stereonet with GDI+, plots orientation data on it, and turns a mouse point back
' into dip and dip direction. First QuadratoStereogramma or its small variant fits a square (xq,
' yq, lq) inside a drawing area. Every other routine takes that square and gets the net centre
' from CentroCerchio, with radius R = lq/2, so they must all be called with the same square.
' Distance from the centre is linear in angle: a pole sits at R·dip/90, and the apex of a plane's
' great circle sits at R·(90−dip)/90. The planes drawn come from global values (g_dip, g_dipdir,
' g_numgia, the front, the Markland and wedge values); the drawing routines read these, and
' EliminaGiacitura removes one entry from the plane list.
Imports IS_Geotecnica

#Region " Menu 4: Stereogramma "


Module ModuleStereogramma

#Region " Variabili "
#End Region

    'Costruzione stereogramma polare
    Sub QuadratoStereogramma(ByVal r As Rectangle, ByRef xq As Integer, ByRef yq As Integer, ByRef lq As Integer)
        ' The square side starts as the shorter side of r. Offsets use only r.Width and r.Height,
        ' not r.X or r.Y, so they are relative to the top-left corner of the area.
        lq = Math.Min(r.Width, r.Height)
        ' Spazio sopra,sotto,destra,sinistra:  40+15
        ' H solo sopra,sotto:  40+15+15
        If lq > 80 Then
            ' The 80 pixels leave 40 on each side, which is exactly the length by which
            ' DisegnaStereogrammaPolare extends the axes past the outer circle. Example: r of
            ' 600x400 gives lq=320, xq=140, yq=40. When the shorter side is 80 or less, the whole
            ' side is used with no margin.
            lq = lq - 80 '15+40+15
        End If
        ' Centres the square in the area; the Double result is rounded when it is stored in the
        ' Integer ByRef parameter.
        xq = 0.5 * (r.Width - lq)
        yq = 0.5 * (r.Height - lq)
    End Sub
    ''' <summary>
    ''' Same square fit as QuadratoStereogramma, but with a 10-pixel total margin (5 each side),
    ''' matching the 5-pixel axis stubs of DisegnaStereogrammaPolare_piccolo. Example: 200x150 gives
    ''' lq=140, xq=30, yq=5.
    ''' </summary>
    Sub QuadratoStereogramma_piccolo(ByVal r As Rectangle, ByRef xq As Integer, ByRef yq As Integer, ByRef lq As Integer)
        lq = Math.Min(r.Width, r.Height)
        ' Spazio sopra,sotto,destra,sinistra:  10+5
        ' H solo sopra,sotto:  10+5+5
        If lq > 10 Then
            lq = lq - 10 '5+10+5
        End If
        xq = 0.5 * (r.Width - lq)
        yq = 0.5 * (r.Height - lq)
    End Sub
    ''' <summary>
    ''' Gives the bounding square of the circle of constant dip that is concentric with the net. Its
    ''' diameter is lq·dip/90, so dip 90 fills the whole square and dip 45 fills half. Example:
    ''' lq=320, dip=45 gives lc=160 and xc=xq+80.
    ''' </summary>
    Sub QuadratoCerchio(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal dip As Double, ByRef xc As Integer, ByRef yc As Integer, ByRef lc As Integer)
        lc = lq * dip / 90
        xc = xq + CInt(0.5 * (lq - lc))
        yc = yq + CInt(0.5 * (lq - lc))
    End Sub
    ''' <summary>
    ''' Centre of the net square; every routine that works in centre-relative coordinates starts
    ''' from this point.
    ''' </summary>
    Sub CentroCerchio(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByRef xc As Integer, ByRef yc As Integer)
        xc = xq + CInt(0.5 * lq)
        yc = yq + CInt(0.5 * lq)
    End Sub
    ''' <summary>
    ''' Gives the screen point at angle dip (linear radius R·dip/90) and azimuth dipdir, measured
    ''' clockwise from screen-up north.
    ''' </summary>
    Sub RaggioCerchio(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal dip As Double, ByVal dipdir As Double, ByRef xr As Integer, ByRef yr As Integer)
        Dim lc As Double
        Dim xc As Integer, yc As Integer
        lc = 0.5 * lq * dip / 90
        Call CentroCerchio(xq, yq, lq, xc, yc)
        ' Sine goes to x and cosine to y, with y subtracted because screen y grows downward.
        ' Example: dip 90, dipdir 90 gives (xc+R, yc), the east point of the rim.
        xr = xc + CInt(lc * Math.Sin(dipdir * Math.PI / 180))
        yr = yc - CInt(lc * Math.Cos(dipdir * Math.PI / 180))
    End Sub
    ''' <summary>
    ''' Draws the net grid in white when colster is True, otherwise in black. paster is the angular
    ''' step in degrees for both the dip circles and the radial lines.
    ''' </summary>
    Sub DisegnaStereogrammaPolare(ByVal g As Graphics, ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal colster As Boolean, ByVal paster As Integer)
        'Disegna reticolo e assi
        Dim paster0 As Integer
        Dim font_ As Font
        Dim penna_ As System.Drawing.Pen
        Dim brush_ As System.Drawing.Brush
        Dim rc As Integer, rr As Integer, sin As Integer, sir As Integer
        If colster = True Then
            penna_ = New Pen(Color.White)
            brush_ = New SolidBrush(Color.White)
        Else
            penna_ = New Pen(Color.Black)
            brush_ = New SolidBrush(Color.Black)
        End If


        Dim haster As Integer
        Dim dipaster As Integer
        font_ = New Font("Book Antiqua", 35, FontStyle.Bold, GraphicsUnit.Pixel)


        penna_.Width = 1.5

        ' Each axis runs from the centre to the rim point at dip 90 for one compass direction,
        ' then is stretched 40 pixels outward; the label offsets are tuned to the 35-pixel font.
        ' Only N and E get a label.
        Call CentroCerchio(xq, yq, lq, rc, rr)
        Call RaggioCerchio(xq, yq, lq, 90, 0, sir, sin)
        sin = sin - 40
        g.DrawLine(penna_, rc, rr, sir, sin)
        g.DrawString("N", font_, brush_, sir + 2, sin - 1)

        Call RaggioCerchio(xq, yq, lq, 90, 90, sir, sin)
        sir = sir + 40
        g.DrawLine(penna_, rc, rr, sir, sin)
        g.DrawString("E", font_, brush_, sir - 35, sin + 2)

        Call RaggioCerchio(xq, yq, lq, 90, 180, sir, sin)
        sin = sin + 40
        g.DrawLine(penna_, rc, rr, sir, sin)


        Call RaggioCerchio(xq, yq, lq, 90, 270, sir, sin)
        sir = sir - 40
        g.DrawLine(penna_, rc, rr, sir, sin)

        penna_.Width = 0.1
        ' The circles at 5 and 2.5 are drawn on their own because the stepped loop below starts at
        ' 10.
        Call QuadratoCerchio(xq, yq, lq, 5, rc, rr, haster)
        g.DrawEllipse(penna_, rc, rr, haster, haster)


        Call QuadratoCerchio(xq, yq, lq, 2.5, rc, rr, haster)
        g.DrawEllipse(penna_, rc, rr, haster, haster)

        paster0 = 10 'paster
        ' The start is fixed at 10 whatever the step. Example: paster=10 draws circles at 10..80;
        ' paster=20 draws 10, 30, 50 and 70. The outer circle at 90 is drawn after the loop with a
        ' thicker pen.
        For haster = paster0 To 90 - paster Step paster
            Call QuadratoCerchio(xq, yq, lq, haster, rc, rr, dipaster)
            g.DrawEllipse(penna_, rc, rr, dipaster, dipaster)
        Next haster

        penna_.Width = 1.5
        Call QuadratoCerchio(xq, yq, lq, 90, rc, rr, dipaster)
        g.DrawEllipse(penna_, rc, rr, dipaster, dipaster)

        penna_.Width = 0.1
        ' Radial lines run from the 5-degree circle to the rim, so the centre stays clear. With
        ' paster=10 there are 36 lines, at 10..360.
        For dipaster = paster To 360 Step paster
            RaggioCerchio(xq, yq, lq, 5, dipaster, rc, rr)
            RaggioCerchio(xq, yq, lq, 90, dipaster, sir, sin)
            g.DrawLine(penna_, rc, rr, sir, sin)
        Next dipaster
        ' The font, pen and brush are created in this method, so it disposes of them here.
        font_.Dispose()
        penna_.Dispose()
        brush_.Dispose()
    End Sub
    ''' <summary>
    ''' Small-size copy of DisegnaStereogrammaPolare: the same grid with 5-pixel axis stubs, a
    ''' 10-pixel font, an N label only, and different pen widths.
    ''' </summary>
    Sub DisegnaStereogrammaPolare_piccolo(ByVal g As Graphics, ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal colster As Boolean, ByVal paster As Integer)
        'Disegna reticolo e assi
        Dim paster0 As Integer
        Dim rc As Integer, rr As Integer, sin As Integer, sir As Integer
        Dim font_ As Font
        Dim penna_ As System.Drawing.Pen
        Dim brush_ As System.Drawing.Brush
        If colster = True Then
            penna_ = New Pen(Color.White)
            brush_ = New SolidBrush(Color.White)
        Else
            penna_ = New Pen(Color.Black)
            brush_ = New SolidBrush(Color.Black)
        End If

        Dim haster As Integer
        Dim dipaster As Integer
        font_ = New Font("Book Antiqua", 10, FontStyle.Bold, GraphicsUnit.Pixel)

        penna_.Width = 0.2
        Call CentroCerchio(xq, yq, lq, rc, rr)
        Call RaggioCerchio(xq, yq, lq, 90, 0, sir, sin)
        sin = sin - 5
        g.DrawLine(penna_, rc, rr, sir, sin)
        g.DrawString("N", font_, brush_, sir + 1, sin - 7)

        Call RaggioCerchio(xq, yq, lq, 90, 90, sir, sin)
        sir = sir + 5
        g.DrawLine(penna_, rc, rr, sir, sin)

        Call RaggioCerchio(xq, yq, lq, 90, 180, sir, sin)
        sin = sin + 5
        g.DrawLine(penna_, rc, rr, sir, sin)


        Call RaggioCerchio(xq, yq, lq, 90, 270, sir, sin)
        sir = sir - 5
        g.DrawLine(penna_, rc, rr, sir, sin)

        penna_.Width = 1

        Call QuadratoCerchio(xq, yq, lq, 5, rc, rr, haster)
        g.DrawEllipse(penna_, rc, rr, haster, haster)


        Call QuadratoCerchio(xq, yq, lq, 2.5, rc, rr, haster)
        g.DrawEllipse(penna_, rc, rr, haster, haster)

        paster0 = 10 'paster
        For haster = paster0 To 90 - paster Step paster
            Call QuadratoCerchio(xq, yq, lq, haster, rc, rr, dipaster)
            g.DrawEllipse(penna_, rc, rr, dipaster, dipaster)
        Next haster

        penna_.Width = 0.2
        Call QuadratoCerchio(xq, yq, lq, 90, rc, rr, dipaster)
        g.DrawEllipse(penna_, rc, rr, dipaster, dipaster)

        penna_.Width = 0.1
        For dipaster = paster To 360 Step paster
            RaggioCerchio(xq, yq, lq, 5, dipaster, rc, rr)
            RaggioCerchio(xq, yq, lq, 90, dipaster, sir, sin)
            g.DrawLine(penna_, rc, rr, sir, sin)
        Next dipaster
        font_.Dispose()
        penna_.Dispose()
        brush_.Dispose()
    End Sub
    ''' <summary>
    ''' Plots the pole of each plane 0..g_numgia−1 as a small circle in that plane's colour,
    ''' labelled with its 1-based number. The plane at index rc gets the thicker outline. sfner
    ''' picks white or black label text.
    ''' </summary>
    Sub DisegnaPoli(ByVal g As Graphics, ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal sfner As Boolean, ByVal rc As Integer)
        'Disegna poli sullo stereogramma
        Dim ih As Integer
        Dim xp As Integer, yp As Integer
        Dim pen As New Pen(Color.Red, 2)
        Dim pen1 As System.Drawing.Pen
        Dim brush As SolidBrush
        If sfner Then
            brush = New SolidBrush(Color.White)
        Else
            brush = New SolidBrush(Color.Black)
        End If
        Dim font_test As Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim sf As New StringFormat()
        ' Far line alignment puts the bottom of the text at the given y, so each label sits above
        ' and to the right of its marker.
        sf.LineAlignment = StringAlignment.Far


        For ih = 0 To g_numgia - 1
            Call PoloDaDipDipdir(xq, yq, lq, ih, xp, yp)
            pen.Color = ColoreDisegni(ih)
            If ih = rc Then
                pen.Width = 2
            Else
                pen.Width = 0.5
            End If

            ' The marker is filled white first so that the grid lines do not show through it.
            g.FillEllipse(Brushes.White, xp - 2, yp - 2, 6, 6)
            g.DrawEllipse(pen, xp - 2, yp - 2, 6, 6)
            g.DrawString(String.Format("{0}", ih + 1), font_test, brush, xp + 1, yp - 1, sf)
        Next ih

        ' The front pole is drawn only when fronte_ok is set. ih here is past the end of the loop,
        ' and the front routine does not use it.
        If fronte_ok = True Then
            pen1 = New Pen(Color.Black, 2)
            Call PoloDaDipDipdir_fronte(xq, yq, lq, ih, xp, yp)
            pen1.Color = Color.Black
            pen1.Width = 3

            g.FillEllipse(Brushes.White, xp - 2, yp - 2, 6, 6)
            g.DrawEllipse(pen1, xp - 2, yp - 2, 6, 6)
            g.DrawString("fr", font_test, brush, xp + 1, yp - 1, sf)
            pen1.Dispose()
        End If

        pen.Dispose()
        brush.Dispose()
        font_test.Dispose()
        sf.Dispose()
    End Sub
    ''' <summary>
    ''' Draws each plane as a half ellipse instead of a true great circle. The long semi-axis R lies
    ''' along strike and the short one, R·(90−dip)/90, lies toward the dip direction.
    ''' </summary>
    Sub DisegnaSemiEllissi(ByVal g As Graphics, ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal rc As Integer, ByVal sfner As Boolean)
        Dim sir As Integer, sin As Integer
        Dim rc_x As Integer, rc_y As Integer
        Dim dipdir As Single
        Dim font_ As Font, brush As SolidBrush
        Dim pen As System.Drawing.Pen, pen1 As System.Drawing.Pen
        Dim matr As Drawing2D.Matrix
        Dim ih As Integer
        Dim sf As New StringFormat()
        font_ = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        sf.LineAlignment = StringAlignment.Far
        If sfner Then
            brush = New SolidBrush(Color.White)
        Else
            brush = New SolidBrush(Color.Black)
        End If

        Call CentroCerchio(xq, yq, lq, rc_x, rc_y)
        ' The transform is saved once and restored after every plane, so the rotations and
        ' translations do not pile up from one plane to the next.
        matr = g.Transform
        pen = New Pen(Color.Red, 2)
        For ih = 0 To g_numgia - 1
            If ih = rc Then
                pen.Width = 3
            Else
                pen.Width = 0.5
            End If
            Call SemiAssiDaDipDipdir(xq, yq, lq, ih, sir, sin, dipdir)
            ' The rotation is applied first and the translation is appended after it, so the local
            ' origin is the net centre and local −y points along dipdir. The upper half arc (start
            ' 180, sweep 180) then bulges toward the dip direction.
            g.RotateTransform(dipdir)
            g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)
            pen.Color = ColoreDisegni(ih)
            ' A short semi-axis of zero (dip 90, a vertical plane) cannot be drawn as an arc, so
            ' the plane becomes a straight diameter along strike.
            If sin = 0 Then
                g.DrawLine(pen, -sir, 0, sir, 0)
            Else
                g.DrawArc(pen, -sir, -sin, 2 * sir, 2 * sin, 180, 180)
            End If
            ' The label goes at the apex of the curve, (0, −b) in the rotated frame.
            g.DrawString(String.Format("{0}", ih + 1), font_, brush, 0, -sin, sf)
            g.Transform = matr
        Next ih
        If fronte_ok = True Then
            Call SemiAssiDaDipDipdir_fronte(xq, yq, lq, ih, sir, sin, dipdir)

            pen1 = New Pen(Color.Black, 2)
            g.RotateTransform(dipdir)
            g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)

            If sfner Then
                pen1.Color = Color.White
            Else
                pen1.Color = Color.Black
            End If
            pen1.DashStyle = Drawing2D.DashStyle.Dash
            If sin = 0 Then
                g.DrawLine(pen1, -sir, 0, sir, 0)
            Else
                g.DrawArc(pen1, -sir, -sin, 2 * sir, 2 * sin, 180, 180)
            End If
            g.DrawString("fronte", font_, brush, 0, -sin, sf)
            g.Transform = matr
            pen1.Dispose()
        End If
        pen.Dispose()
        brush.Dispose()
        font_.Dispose()
        sf.Dispose()
    End Sub
    ''' <summary>
    ''' Draws each plane as a true circular arc. RaggioCerchioDaDipDipdir gives the apex distance,
    ''' radius and sweep, and the rotation by dipdir puts the arc in place. The front is then drawn
    ''' as a thicker dashed arc when fronte_ok is set.
    ''' </summary>
    Sub DisegnaSemiCerchi(ByVal g As Graphics, ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal rc As Integer, ByVal sfner As Boolean)
        Dim rc_x As Integer, rc_y As Integer
        Dim sir As Integer, sin As Integer
        Dim rc_f As Boolean
        Dim ang As Single
        Dim rc_r As Integer, rc_ang As Single
        Dim matr As Drawing2D.Matrix
        Dim pen0 As System.Drawing.Pen, pen As System.Drawing.Pen
        Dim brush As SolidBrush
        Dim font_ As Font
        Dim ih As Integer
        Dim sf As New StringFormat()
        sf.LineAlignment = StringAlignment.Far

        If sfner Then
            brush = New SolidBrush(Color.White)
        Else
            brush = New SolidBrush(Color.Black)
        End If
        font_ = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)


        Call CentroCerchio(xq, yq, lq, rc_x, rc_y)
        matr = g.Transform
        pen0 = New Pen(Color.Red, 0.2)
        For ih = 0 To g_numgia - 1
            If ih = rc Then
                pen0.Width = 3
            Else
                pen0.Width = 0.5
            End If
            rc_f = RaggioCerchioDaDipDipdir(xq, yq, lq, ih, sin, rc_r, rc_ang)
            g.RotateTransform(g_dipdir(ih))
            g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)

            pen0.Color = ColoreDisegni(ih)
            ' False means the three defining points are collinear (dip 90), so the plane is drawn
            ' as the full diameter.
            If rc_f = False Then
                g.DrawLine(pen0, -lq \ 2, 0, lq \ 2, 0)
            Else
                ' The bounding box puts the top of the circle at the apex (0, −sin). The sweep
                ' starts at 270−ang/2, so it is centred on straight up (270 in GDI+ angles) and
                ' ends on the two rim points along strike.
                g.DrawArc(pen0, -rc_r, -sin, 2 * rc_r, 2 * rc_r, 180 + (180 - rc_ang) / 2, rc_ang)
            End If
            g.DrawString(String.Format("{0}", ih + 1), font_, brush, 0, -sin, sf)
            g.Transform = matr
        Next ih
        If fronte_ok = True Then
            rc_f = RaggioCerchioDaDipDipdir_fronte(xq, yq, lq, ih, sin, rc_r, rc_ang)

            pen = New Pen(Color.Black, 4)
            g.RotateTransform(g_dipdir_fronte)
            g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)
            If sfner Then
                pen.Color = Color.White
            Else
                pen.Color = Color.Black
            End If
            pen.DashStyle = Drawing2D.DashStyle.Dash
            If rc_f = False Then
                g.DrawLine(pen, -lq \ 2, 0, lq \ 2, 0)
            Else
                g.DrawArc(pen, -rc_r, -sin, 2 * rc_r, 2 * rc_r, 180 + (180 - rc_ang) / 2, rc_ang)

            End If
            g.DrawString("fronte", font_, brush, 0, -sin, sf)
            g.Transform = matr
            pen.Dispose()
        End If
        pen0.Dispose()
        brush.Dispose()
        font_.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Markland test drawing for set ind, done only when fronte_ok is set. It draws the dashed
    ''' front, the D1 plane in red, the D2 plane in blue, and an orange friction circle. rc and
    ''' sfner do not affect the output, and labels are always black.
    ''' </summary>
    Sub DisegnaSemiCerchi_Markland(ByVal g As Graphics, ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal rc As Integer, ByVal sfner As Boolean, ByVal ind As Integer)
        Dim rc_x As Integer, rc_y As Integer
        Dim sir As Integer, sin As Integer
        Dim rc_f As Boolean
        Dim ang As Single
        Dim rc_r As Integer, rc_ang As Single
        Dim matr As Drawing2D.Matrix
        Dim pen As System.Drawing.Pen
        Dim brush As SolidBrush
        Dim font_ As Font

        Dim sf As New StringFormat()
        sf.LineAlignment = StringAlignment.Far

        brush = New SolidBrush(Color.Black)
        font_ = New Font("Arial", 16, FontStyle.Bold, GraphicsUnit.Pixel)


        Call CentroCerchio(xq, yq, lq, rc_x, rc_y)
        matr = g.Transform

        If fronte_ok = True Then
            rc_f = RaggioCerchioDaDipDipdir_fronte(xq, yq, lq, 0, sin, rc_r, rc_ang)

            pen = New Pen(Color.Black, 4)
            g.RotateTransform(g_dipdir_fronte)
            g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)
            pen.Color = Color.Black
            pen.DashStyle = Drawing2D.DashStyle.Dash

            If rc_f = False Then
                g.DrawLine(pen, -lq \ 2, 0, lq \ 2, 0)
            Else
                g.DrawArc(pen, -rc_r, -sin, 2 * rc_r, 2 * rc_r, 180 + (180 - rc_ang) / 2, rc_ang)

            End If
            g.DrawString("fronte", font_, brush, 0, -sin, sf)
            g.Transform = matr
            pen.Dispose()
            '-------------------------------disegno D1----------------------------------
            rc_f = RaggioCerchioDaDipDipdir_mark_1(xq, yq, lq, 0, ind, sin, rc_r, rc_ang)


            pen = New Pen(Color.Black, 3) '( fattore 4 dici che è meglio. stampa a colori non usare canale alfa. )
            ' The rotation uses the D1 dip direction of entry ind, matching the dip that
            ' RaggioCerchioDaDipDipdir_mark_1 read from the same index.
            g.RotateTransform(g_dipdir_markI_1(ind))
            g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)
            pen.Color = Color.Red

            If rc_f = False Then
                g.DrawLine(pen, -lq \ 2, 0, lq \ 2, 0)
            Else
                g.DrawArc(pen, -rc_r, -sin, 2 * rc_r, 2 * rc_r, 180 + (180 - rc_ang) / 2, rc_ang)

            End If
            g.DrawString("D 1", font_, brush, 0, -sin, sf)
            g.Transform = matr
            pen.Dispose()
            '''''''''''''''''''''''''disegnoD2''''''''''



            rc_f = RaggioCerchioDaDipDipdir_mark_2(xq, yq, lq, 0, ind, sin, rc_r, rc_ang)


            pen = New Pen(Color.Black, 3) ': fattore 4 dici che è meglio. stampa a colori non usare canale alfa. )
            g.RotateTransform(g_dipdir_markI_2(ind))
            g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)
            pen.Color = Color.Blue

            If rc_f = False Then
                g.DrawLine(pen, -lq \ 2, 0, lq \ 2, 0)
            Else
                g.DrawArc(pen, -rc_r, -sin, 2 * rc_r, 2 * rc_r, 180 + (180 - rc_ang) / 2, rc_ang)

            End If
            g.DrawString("D 2", font_, brush, 0, -sin, sf)
            g.Transform = matr
            pen.Dispose()


            ''''''''''''''''''''''''''''''Colore per l'attrito ''''''''''

            Dim att_r1 As Integer
            Dim comp As Integer
            att_r1 = 0.5 * lq * g_attrito_markI(ind) / 90
            ' Radius of the circle of constant angle g_attrito_markI(ind) on the linear scale,
            ' centred on the net. Example: lq=320 and a friction angle of 30 give comp=107, a
            ' circle 214 pixels across.
            comp = 0.5 * lq * (90 - g_attrito_markI(ind)) / 90

            pen = New Pen(Color.Orange, 4)
            pen.Color = Color.Orange

            g.DrawEllipse(pen, rc_x - comp, rc_y - comp, comp * 2, comp * 2)
            pen.Dispose()

        End If
        brush.Dispose()
        font_.Dispose()
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' Small-size wedge drawing. It draws the Jfr plane dashed in its own colour, then J1 and J2
    ''' solid, each labelled in a 5-pixel font. Each one uses its own stc_ dip, direction and
    ''' colour.
    ''' </summary>
    Sub DisegnaSemiCerchi_Cuneo3D_piccolo(ByVal g As Graphics, ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal rc As Integer, ByVal sfner As Boolean)
        Dim rc_x As Integer, rc_y As Integer
        Dim sir As Integer, sin As Integer
        Dim rc_f As Boolean
        Dim ang As Single
        Dim rc_r As Integer, rc_ang As Single
        Dim matr As Drawing2D.Matrix
        Dim pen As System.Drawing.Pen
        Dim brush As SolidBrush
        Dim font_ As Font

        Dim sf As New StringFormat()
        sf.LineAlignment = StringAlignment.Far

        brush = New SolidBrush(Color.Black)
        font_ = New Font("Arial", 5, FontStyle.Bold, GraphicsUnit.Pixel)


        Call CentroCerchio(xq, yq, lq, rc_x, rc_y)
        matr = g.Transform

        '------------------ Jfr rappresentazione di friction angle (film line)-----------


        rc_f = RaggioCerchioDaDipDipdir_Jfr(xq, yq, lq, 0, sin, rc_r, rc_ang)

        pen = New Pen(Color.Black, 2)
        g.RotateTransform(stc_jfr_dipdir)
        g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)
        pen.Color = stc_jfr_colore
        pen.DashStyle = Drawing2D.DashStyle.Dash

        If rc_f = False Then
            g.DrawLine(pen, -lq \ 2, 0, lq \ 2, 0)
        Else
            g.DrawArc(pen, -rc_r, -sin, 2 * rc_r, 2 * rc_r, 180 + (180 - rc_ang) / 2, rc_ang)

        End If
        g.DrawString("Jfr", font_, brush, 0, -sin, sf)
        g.Transform = matr
        pen.Dispose()


        'Cerchio J1
        rc_f = RaggioCerchioDaDipDipdir_3Dj1(xq, yq, lq, 0, sin, rc_r, rc_ang)

        pen = New Pen(stc_j1_colore, 2)
        g.RotateTransform(stc_j1_dipdir)
        g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)
        pen.Color = stc_j1_colore

        If rc_f = False Then
            g.DrawLine(pen, -lq \ 2, 0, lq \ 2, 0)
        Else
            g.DrawArc(pen, -rc_r, -sin, 2 * rc_r, 2 * rc_r, 180 + (180 - rc_ang) / 2, rc_ang)

        End If
        g.DrawString("J1", font_, brush, 0, -sin, sf)
        g.Transform = matr
        pen.Dispose()

        'cerchio J2
        rc_f = RaggioCerchioDaDipDipdir_3Dj2(xq, yq, lq, 0, sin, rc_r, rc_ang)

        pen = New Pen(stc_j2_colore, 2)
        g.RotateTransform(stc_j2_dipdir)
        g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)
        pen.Color = stc_j2_colore

        If rc_f = False Then
            g.DrawLine(pen, -lq \ 2, 0, lq \ 2, 0)
        Else
            g.DrawArc(pen, -rc_r, -sin, 2 * rc_r, 2 * rc_r, 180 + (180 - rc_ang) / 2, rc_ang)

        End If
        g.DrawString("J2", font_, brush, 0, -sin, sf)
        g.Transform = matr
        pen.Dispose()

        'Cerchio Jtr
        If stc_metodo = 1 Then
            ' The Jtr plane is drawn only when stc_metodo is 1 and stc_jtr_presente is 1.
            If stc_jtr_presente = 1 Then
                rc_f = RaggioCerchioDaDipDipdir_3Djtr(xq, yq, lq, 0, sin, rc_r, rc_ang)
                pen = New Pen(stc_jtr_colore, 2)
                g.RotateTransform(stc_jtr_dipdir)
                g.TranslateTransform(rc_x, rc_y, Drawing2D.MatrixOrder.Append)
                pen.Color = stc_jtr_colore
                If rc_f = False Then
                    g.DrawLine(pen, -lq \ 2, 0, lq \ 2, 0)
                Else
                    g.DrawArc(pen, -rc_r, -sin, 2 * rc_r, 2 * rc_r, 180 + (180 - rc_ang) / 2, rc_ang)

                End If
                g.DrawString("Jtr", font_, brush, 0, -sin, sf)
                g.Transform = matr
                pen.Dispose()
            End If
        End If
        brush.Dispose()
        font_.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Hover text for the mouse point (xm, ym). It returns an empty string outside the outer
    ''' circle, and in that case dip_r and dipdir_r keep the caller's values. Inside, it fills them
    ''' with values rounded to one decimal place.
    ''' </summary>
    Function MessaggioStereogramma(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal xm As Integer, ByVal ym As Integer, Optional ByRef dip_r As Double = 0, Optional ByRef dipdir_r As Double = 0) As String
        Dim dip As Double
        Dim dipdir As Double
        Dim xc As Integer, yc As Integer
        Dim dist2 As Double, rr2 As Double
        Call CentroCerchio(xq, yq, lq, xc, yc)
        dist2 = (xm - xc) * (xm - xc) + (ym - yc) * (ym - yc)
        rr2 = 0.25 * lq * lq
        ' Squared distances avoid a square root. rr2 is R² because lq/2 is the radius.
        If dist2 > rr2 Then Return ""
        dip = DipDaPuntoStereogramma(xq, yq, lq, xm, ym)
        dipdir = DipDirDaPuntoStereogramma(xq, yq, lq, xm, ym)
        dip_r = Math.Round(dip, 1)
        dipdir_r = Math.Round(dipdir, 1)
        ' N1 formatting follows the current culture. Example: lq=320 and a point 80 pixels east of
        ' the centre give dip 45 and dipdir 90.
        Return String.Format("dip={0:N1}, dipdir={1:N1}", dip, dipdir)

    End Function
    ''' <summary>
    ''' Inverts the linear radius: the centre returns 90 and the rim returns 0. Example: R=160 and a
    ''' distance of 80 give 90·(1−0.5)=45.
    ''' </summary>
    Function DipDaPuntoStereogramma(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal xm As Integer, ByVal ym As Integer) As Double
        Dim xc As Integer, yc As Integer
        Dim dist2 As Double
        Dim rr2 As Double
        Call CentroCerchio(xq, yq, lq, xc, yc)
        dist2 = (xm - xc) * (xm - xc) + (ym - yc) * (ym - yc)
        rr2 = 0.25 * lq * lq
        Return 90 * (1 - Math.Sqrt(dist2 / rr2))

    End Function
    ''' <summary>
    ''' Azimuth of the mouse point clockwise from screen-up north, in degrees, worked out quadrant
    ''' by quadrant. The centre returns 0.
    ''' </summary>
    Function DipDirDaPuntoStereogramma(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal xm As Integer, ByVal ym As Integer) As Double
        Dim xc As Integer, yc As Integer
        Dim seno As Double, coseno As Double
        Dim dist As Double
        Dim angrad As Double
        Call CentroCerchio(xq, yq, lq, xc, yc)
        dist = Math.Sqrt((xm - xc) * (xm - xc) + (ym - yc) * (ym - yc))
        If dist = 0 Then Return 0
        ' North-east quadrant, including due east: asin of the east offset gives 0..90.
        If xm > xc And ym <= yc Then
            seno = (xm - xc) / dist
            angrad = Math.Asin(seno)
            Return angrad * 180 / Math.PI
        ElseIf xm >= xc And ym > yc Then
            seno = (xm - xc) / dist
            angrad = Math.PI - Math.Asin(seno)
            Return angrad * 180 / Math.PI
        ElseIf xm < xc And ym > yc Then
            coseno = (ym - yc) / dist
            angrad = Math.PI + Math.Acos(coseno)
            Return angrad * 180 / Math.PI
        Else
            ' Every remaining point falls here, including points due west and due north. Due north
            ' gives 1.5π+π/2, so it returns 360, not 0. Example: an offset of 30 left and 40 up
            ' gives 270+acos(0.6)=323.13.
            coseno = (xc - xm) / dist
            angrad = 1.5 * Math.PI + Math.Acos(coseno)
            Return angrad * 180 / Math.PI
        End If
    End Function

    ''' <summary>
    ''' Screen position of the pole of plane ind. It lies at distance R·dip/90 from the centre in
    ''' the direction opposite to dipdir.
    ''' </summary>
    Sub PoloDaDipDipdir(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef xp As Integer, ByRef yp As Integer)
        Dim distx As Integer, disty As Integer
        Dim cent As Double, cent_x As Integer, cent_y As Integer
        Call CentroCerchio(xq, yq, lq, cent_x, cent_y)
        cent = 0.5 * lq * g_dip(ind) / 90
        ' Adding π turns the direction by 180 degrees. Example: lq=320, dip 30 and dipdir 90 give
        ' cent=53.3, distx=−53 and disty≈0, so the pole is 53 pixels west of the centre. The
        ' Integer fields round the offsets.
        distx = Math.Sin(g_dipdir(ind) * Math.PI / 180 + Math.PI) * cent
        disty = Math.Cos(g_dipdir(ind) * Math.PI / 180 + Math.PI) * cent
        xp = cent_x + distx
        yp = cent_y - disty
    End Sub
    ''' <summary>
    ''' Same as PoloDaDipDipdir, but it reads g_dip_fronte and g_dipdir_fronte; ind is not used.
    ''' </summary>
    Sub PoloDaDipDipdir_fronte(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef xp As Integer, ByRef yp As Integer)
        Dim distx As Integer, disty As Integer
        Dim cent As Double, cent_x As Integer, cent_y As Integer
        Call CentroCerchio(xq, yq, lq, cent_x, cent_y)
        cent = 0.5 * lq * g_dip_fronte / 90
        distx = Math.Sin(g_dipdir_fronte * Math.PI / 180 + Math.PI) * cent
        disty = Math.Cos(g_dipdir_fronte * Math.PI / 180 + Math.PI) * cent
        xp = cent_x + distx
        yp = cent_y - disty
    End Sub
    ''' <summary>
    ''' Semi-axes and rotation for DisegnaSemiEllissi. a is always R, and b is the distance to the
    ''' great-circle apex. Example: lq=320 and dip 30 give b=107.
    ''' </summary>
    Sub SemiAssiDaDipDipdir(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef a As Integer, ByRef b As Integer, ByRef ang As Single)
        a = 0.5 * lq
        b = 0.5 * lq * (90 - g_dip(ind)) / 90
        ang = g_dipdir(ind)
    End Sub
    ''' <summary>
    ''' Front version of SemiAssiDaDipDipdir, reading the g_*_fronte values.
    ''' </summary>
    Sub SemiAssiDaDipDipdir_fronte(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef a As Integer, ByRef b As Integer, ByRef ang As Single)
        a = 0.5 * lq
        b = 0.5 * lq * (90 - g_dip_fronte) / 90
        ang = g_dipdir_fronte
    End Sub
    ''' <summary>
    ''' Fits a circle through the strike ends (−R,0) and (R,0) and the apex (0, R·(90−dip)/90). It
    ''' outputs the apex distance, the radius and the arc sweep in degrees, and returns False for a
    ''' vertical plane. The other RaggioCerchioDaDipDipdir_* functions repeat this with a different
    ''' dip source.
    ''' </summary>
    Function RaggioCerchioDaDipDipdir(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef ycr As Integer, ByRef rag As Integer, ByRef ang As Single) As Boolean
        Dim x1 As Double, y1 As Double, x2 As Double, x3 As Double
        Dim r1 As Double
        Dim y2 As Double, y3 As Double, r2 As Double
        x1 = -0.5 * lq
        y1 = 0
        x2 = 0
        y2 = 0.5 * lq * (90 - g_dip(ind)) / 90
        x3 = 0.5 * lq
        y3 = 0
        ' With these three points the centre term is −4·R·apex, so the solve fails only when the
        ' apex is 0 (dip 90) or lq is 0.
        If Not CentroArco3Pt(x1, y1, x2, y2, x3, y3, r1, r2) Then
            'Non lo risolve: è una retta
            ycr = 0
            rag = 0
            ang = 0
            Return False
        End If
        ycr = y2
        ' The centre lies on the y axis at r2, which is at or below 0, so the radius is the
        ' distance from the centre up to the apex. Example: R=160 and dip 30 give apex 106.7,
        ' r2=−66.7 and radius 173.
        rag = y2 - r2
        ' The half-chord R over the radius gives the sine of half the sweep. In the example that
        ' is asin(0.923)=67.4, so the sweep is 134.8. Dip 0 gives an apex of R, a centre at 0 and
        ' a sweep of 180, which is the outer circle.
        ang = 2 * CSng(Math.Asin(0.5 * lq / (y2 - r2)) * 180 / Math.PI)
        Return True
    End Function
    ''' <summary>
    ''' Front version, with the dip taken from g_dip_fronte; ind is not used.
    ''' </summary>
    Function RaggioCerchioDaDipDipdir_fronte(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef ycr As Integer, ByRef rag As Integer, ByRef ang As Single) As Boolean
        Dim x1 As Double, y1 As Double, x2 As Double, x3 As Double
        Dim r1 As Double
        Dim y2 As Double, y3 As Double, r2 As Double
        x1 = -0.5 * lq
        y1 = 0
        x2 = 0
        y2 = 0.5 * lq * (90 - g_dip_fronte) / 90
        x3 = 0.5 * lq
        y3 = 0
        If Not CentroArco3Pt(x1, y1, x2, y2, x3, y3, r1, r2) Then
            'Non lo risolve: è una retta
            ycr = 0
            rag = 0
            ang = 0
            Return False
        End If
        ycr = y2
        rag = y2 - r2
        ang = 2 * CSng(Math.Asin(0.5 * lq / (y2 - r2)) * 180 / Math.PI)
        Return True
    End Function
    ''' <summary>
    ''' The dip comes from stc_jfr_dip, for the wedge drawing.
    ''' </summary>
    Function RaggioCerchioDaDipDipdir_Jfr(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef ycr As Integer, ByRef rag As Integer, ByRef ang As Single) As Boolean
        Dim x1 As Double, y1 As Double, x2 As Double, x3 As Double
        Dim r1 As Double
        Dim y2 As Double, y3 As Double, r2 As Double
        x1 = -0.5 * lq
        y1 = 0
        x2 = 0
        y2 = 0.5 * lq * (90 - stc_jfr_dip) / 90
        x3 = 0.5 * lq
        y3 = 0
        If Not CentroArco3Pt(x1, y1, x2, y2, x3, y3, r1, r2) Then
            'Non lo risolve: è una retta
            ycr = 0
            rag = 0
            ang = 0
            Return False
        End If
        ycr = y2
        rag = y2 - r2
        ang = 2 * CSng(Math.Asin(0.5 * lq / (y2 - r2)) * 180 / Math.PI)
        Return True
    End Function
    ''' <summary>
    ''' The dip comes from g_dip_markI_1(indM); ind is not used.
    ''' </summary>
    Function RaggioCerchioDaDipDipdir_mark_1(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByVal indM As Integer, ByRef ycr As Integer, ByRef rag As Integer, ByRef ang As Single) As Boolean
        Dim x1 As Double, y1 As Double, x2 As Double, x3 As Double
        Dim r1 As Double
        Dim y2 As Double, y3 As Double, r2 As Double
        x1 = -0.5 * lq
        y1 = 0
        x2 = 0
        y2 = 0.5 * lq * (90 - g_dip_markI_1(indM)) / 90
        x3 = 0.5 * lq
        y3 = 0
        If Not CentroArco3Pt(x1, y1, x2, y2, x3, y3, r1, r2) Then
            'Non lo risolve: è una retta
            ycr = 0
            rag = 0
            ang = 0
            Return False
        End If
        ycr = y2
        rag = y2 - r2
        ang = 2 * CSng(Math.Asin(0.5 * lq / (y2 - r2)) * 180 / Math.PI)
        Return True
    End Function

    ''' <summary>
    ''' The dip comes from stc_j1_dip.
    ''' </summary>
    Function RaggioCerchioDaDipDipdir_3Dj1(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef ycr As Integer, ByRef rag As Integer, ByRef ang As Single) As Boolean
        Dim x1 As Double, y1 As Double, x2 As Double, x3 As Double
        Dim r1 As Double
        Dim y2 As Double, y3 As Double, r2 As Double
        x1 = -0.5 * lq
        y1 = 0
        x2 = 0
        y2 = 0.5 * lq * (90 - stc_j1_dip) / 90
        x3 = 0.5 * lq
        y3 = 0
        If Not CentroArco3Pt(x1, y1, x2, y2, x3, y3, r1, r2) Then
            'Non lo risolve: è una retta
            ycr = 0
            rag = 0
            ang = 0
            Return False
        End If
        ycr = y2
        rag = y2 - r2
        ang = 2 * CSng(Math.Asin(0.5 * lq / (y2 - r2)) * 180 / Math.PI)
        Return True
    End Function
    ''' <summary>
    ''' The dip comes from stc_j2_dip.
    ''' </summary>
    Function RaggioCerchioDaDipDipdir_3Dj2(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef ycr As Integer, ByRef rag As Integer, ByRef ang As Single) As Boolean
        Dim x1 As Double, y1 As Double, x2 As Double, x3 As Double
        Dim r1 As Double
        Dim y2 As Double, y3 As Double, r2 As Double
        x1 = -0.5 * lq
        y1 = 0
        x2 = 0
        y2 = 0.5 * lq * (90 - stc_j2_dip) / 90
        x3 = 0.5 * lq
        y3 = 0
        If Not CentroArco3Pt(x1, y1, x2, y2, x3, y3, r1, r2) Then
            'Non lo risolve: è una retta
            ycr = 0
            rag = 0
            ang = 0
            Return False
        End If
        ycr = y2
        rag = y2 - r2
        ang = 2 * CSng(Math.Asin(0.5 * lq / (y2 - r2)) * 180 / Math.PI)
        Return True
    End Function
    ''' <summary>
    ''' The dip comes from stc_jtr_dip.
    ''' </summary>
    Function RaggioCerchioDaDipDipdir_3Djtr(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind As Integer, ByRef ycr As Integer, ByRef rag As Integer, ByRef ang As Single) As Boolean
        Dim x1 As Double, y1 As Double, x2 As Double, x3 As Double
        Dim r1 As Double
        Dim y2 As Double, y3 As Double, r2 As Double
        x1 = -0.5 * lq
        y1 = 0
        x2 = 0
        y2 = 0.5 * lq * (90 - stc_jtr_dip) / 90
        x3 = 0.5 * lq
        y3 = 0
        If Not CentroArco3Pt(x1, y1, x2, y2, x3, y3, r1, r2) Then
            'Non lo risolve: è una retta
            ycr = 0
            rag = 0
            ang = 0
            Return False
        End If
        ycr = y2
        rag = y2 - r2
        ang = 2 * CSng(Math.Asin(0.5 * lq / (y2 - r2)) * 180 / Math.PI)
        Return True
    End Function
    ''' <summary>
    ''' The dip comes from g_dip_markI_2(indM).
    ''' </summary>
    Function RaggioCerchioDaDipDipdir_mark_2(ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal ind_ As Integer, ByVal indM As Integer, ByRef ycr As Integer, ByRef rag As Integer, ByRef ang As Single) As Boolean
        Dim x1 As Double, y1 As Double, x2 As Double, x3 As Double
        Dim r1 As Double
        Dim y2 As Double, y3 As Double, r2 As Double
        x1 = -0.5 * lq
        y1 = 0
        x2 = 0
        y2 = 0.5 * lq * (90 - g_dip_markI_2(indM)) / 90
        x3 = 0.5 * lq
        y3 = 0
        If Not CentroArco3Pt(x1, y1, x2, y2, x3, y3, r1, r2) Then
            'Non lo risolve: è una retta
            ycr = 0
            rag = 0
            ang = 0
            Return False
        End If
        ycr = y2
        rag = y2 - r2
        ang = 2 * CSng(Math.Asin(0.5 * lq / (y2 - r2)) * 180 / Math.PI)
        Return True
    End Function

    ''' <summary>
    ''' Removes plane ind by shifting the later names, dips and directions down one slot. Example:
    ''' g_numgia=4 and ind=1 copy 2→1 and 3→2, leaving 3 planes. Removing the last index only
    ''' decrements the count.
    ''' </summary>
    Sub EliminaGiacitura(ByVal ind As Integer)
        Dim ig As Integer
        For ig = ind + 1 To g_numgia - 1
            g_nome(ig - 1) = g_nome(ig)
            g_dip(ig - 1) = g_dip(ig)
            g_dipdir(ig - 1) = g_dipdir(ig)
        Next ig
        ' The arrays keep their size; the old last slot is left as it was but now lies outside the
        ' count.
        g_numgia = g_numgia - 1
    End Sub
    ''' <summary>
    ''' Finds the centre of the circle through three points by intersecting two perpendicular
    ''' bisectors. It returns False and leaves xc and yc unchanged when the points are collinear.
    ''' </summary>
    Function CentroArco3Pt( _
ByVal x0 As Double, _
ByVal y0 As Double, _
ByVal x1 As Double, _
ByVal y1 As Double, _
ByVal x2 As Double, _
ByVal y2 As Double, _
ByRef xc As Double, _
ByRef yc As Double _
) As Boolean

        ' Find the distances between the points.
        Dim dx10 As Double = x1 - x0
        Dim dy10 As Double = y1 - y0
        Dim dx20 As Double = x2 - x0
        Dim dy20 As Double = y2 - y0

        ' Solve for the circle center.
        Dim A As Double = dx10 * (x0 + x1) + dy10 * (y0 + y1)
        ' A and B are the right-hand sides of 2·dx·xc + 2·dy·yc = |p1|²−|p0|² (and the same for
        ' p2). C is twice the determinant dx10·dy20 − dy10·dx20.
        Dim B As Double = dx20 * (x0 + x2) + dy20 * (y0 + y2)
        Dim C As Double = 2 * (dx10 * (y2 - y1) - dy10 * (x2 - x1))

        ' Make sure the points aren't collinear.
        If Math.Abs(C) <= Double.Epsilon Then
            ' Double.Epsilon is the smallest positive Double, so only a determinant of exactly
            ' zero counts as collinear.
            Return False
        End If

        ' Find the center.
        xc = (dy20 * A - dy10 * B) / C
        ' Cramer's rule on the two bisector equations; the factors of 2 cancel against C.
        yc = (dx10 * B - dx20 * A) / C
        Return True
    End Function

End Module
#End Region

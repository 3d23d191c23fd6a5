' Draws three reference charts, each on its own cad control, with a red curve sampled from
' Module1_grc.RMR89_CalcolaP1, P2 or P3 over a framed, labelled grid and a lime circle at the
' form's current value. Each Disegna method clears its control, turns on CadSospendiDisegno, adds
' frame, grid, tick labels, optional axis titles, curve and marker, then turns it off and fits the
' view. DimensioniRiquadri lays out panels p_p1, p_p2 and p_p3, either as a small stack or with
' one enlarged and the others hidden, and redraws the chosen chart; the plus and minus mouse
' handlers call it. Menu handlers export a chart as JPEG or through g_dp.ProgSalvaDXF, all sharing
' SaveFileDialog1.
Imports MideVan

Partial Public Class FormRMR_89
    Inherits System.Windows.Forms.Form

#Region "Disegno Cad"
    ''' <summary>
    ''' Builds the P1 chart in a 260 by 150 frame: x is the input value in drawing units, and y is
    ''' the function result times 10, so results 0 to 15 fill the height; txt adds axis titles and
    ''' is True only for the enlarged layout.
    ''' </summary>
    Public Sub DisegnaP1(Optional ByVal txt As Boolean = False)

        ' Clearing comes first so that each redraw, triggered again by every DimensioniRiquadri
        ' call, starts from an empty drawing instead of adding a second copy.
        cad_P1.CadSvuotaTutto()
        cad_P1.CadSospendiDisegno = True

        Dim p_all As New G2d.Allineamento

        Dim st As New CadStileTesto
        ' Text height 1 and stroke 0.1 suit this frame's size; P2 and P3 use their own values
        ' scaled to their frames.
        st = cad_P1.CadStili.AggiungiStileTesto(1, "Arial", True)
        Dim str As New CadStileTratto
        str = cad_P1.CadStili.AggiungiStileTratto(0.1, True)

        Dim p1 As New G2dPunto(0, 0)
        Dim p2 As New G2dPunto(260, 0)
        Dim p3 As New G2dPunto(260, 150)
        Dim p4 As New G2dPunto(0, 150)

        cad_P1.CadAggiungiSegmento(p1, p2, , Color.Black)
        cad_P1.CadAggiungiSegmento(p2, p3, , Color.Black)
        cad_P1.CadAggiungiSegmento(p3, p4, , Color.Black)
        cad_P1.CadAggiungiSegmento(p4, p1, , Color.Black)
        Dim i As Integer

        ' Horizontal grid rows fall every 10 units, from y=0 to y=150; rows 0 and 15 are not drawn
        ' because the frame edges already lie there, but every row is labelled, e.g. i=7 at y=70
        ' shows "7" placed 10 units left of the frame.
        For i = 0 To 15

            Dim ps1 As New G2dPunto
            Dim ps2 As New G2dPunto
            ps1 = p1.Traslato(0, 10 * i)
            ps2 = p2.Traslato(0, 10 * i)
            If (i < 15 And i > 0) Then
                cad_P1.CadAggiungiSegmento(ps1, ps2, , Color.LightGray)
            End If
            cad_P1.CadAggiungiTesto(ps1.Traslato(-10, 0), i.ToString(), 0, p_all, , Color.Black)
        Next

        'Y
        For i = 0 To 13
            ' Vertical grid columns fall every 20 units up to x=260, drawing only interior columns
            ' 1 to 12; the label is the x value itself, e.g. i=6 gives "120" placed 10 units below
            ' the frame.
            Dim ps1 As New G2dPunto
            Dim ps2 As New G2dPunto

            ps1 = p1.Traslato(20 * i, 0)
            ps2 = p4.Traslato(20 * i, 0)
            If (i < 13 And i > 0) Then
                cad_P1.CadAggiungiSegmento(ps1, ps2, , Color.LightGray)
            End If
            cad_P1.CadAggiungiTesto(ps1.Traslato(0, -10), (i * 20).ToString(), 0, p_all, , Color.Black)
        Next

        'TESTI
        If txt Then

            ' Titles are anchored on the bottom and left edges through G2d.PuntoMedio and pushed
            ' 25 units outside the frame; the left title is rotated by PI/2 radians so it runs
            ' along the y axis.
            Dim pTxt As New G2dPunto
            Dim pTxt1 As New G2dPunto
            pTxt = G2d.PuntoMedio(p1, p2, 0.5)
            pTxt1 = G2d.PuntoMedio(p1, p4, 0.5)
            cad_P1.CadAggiungiTesto(pTxt.Traslato(0, -25), "resistenza a compressione monoassiale (MPa)", 0, p_all, , Color.Black)
            cad_P1.CadAggiungiTesto(pTxt1.Traslato(-25, 0), "parametro P1", Math.PI / 2, p_all, , Color.Black)
        End If
        ' Thirteen vertices sample the function at x=0, 20, ... 240 and scale it by 10, so a
        ' result of 7.5 plots at y=75; the fourteenth vertex is set to corner p3, so the curve
        ' ends at (260,150) without calling the function there.
        Dim pline As New G2dPolilinea(14)
        pline.Vertice(0) = New G2dPunto(0, Module1_grc.RMR89_CalcolaP1(0, True) * 10)
        pline.Vertice(1) = New G2dPunto(20, Module1_grc.RMR89_CalcolaP1(20, True) * 10)
        pline.Vertice(2) = New G2dPunto(40, Module1_grc.RMR89_CalcolaP1(40, True) * 10)
        pline.Vertice(3) = New G2dPunto(60, Module1_grc.RMR89_CalcolaP1(60, True) * 10)
        pline.Vertice(4) = New G2dPunto(80, Module1_grc.RMR89_CalcolaP1(80, True) * 10)
        pline.Vertice(5) = New G2dPunto(100, Module1_grc.RMR89_CalcolaP1(100, True) * 10)
        pline.Vertice(6) = New G2dPunto(120, Module1_grc.RMR89_CalcolaP1(120, True) * 10)
        pline.Vertice(7) = New G2dPunto(140, Module1_grc.RMR89_CalcolaP1(140, True) * 10)
        pline.Vertice(8) = New G2dPunto(160, Module1_grc.RMR89_CalcolaP1(160, True) * 10)
        pline.Vertice(9) = New G2dPunto(180, Module1_grc.RMR89_CalcolaP1(180, True) * 10)
        pline.Vertice(10) = New G2dPunto(200, Module1_grc.RMR89_CalcolaP1(200, True) * 10)
        pline.Vertice(11) = New G2dPunto(220, Module1_grc.RMR89_CalcolaP1(220, True) * 10)
        pline.Vertice(12) = New G2dPunto(240, Module1_grc.RMR89_CalcolaP1(240, True) * 10)
        pline.Vertice(13) = p3
        cad_P1.CadAggiungiPolilinea(pline, , Color.Red)

        ' The marker uses the same scaling as the curve: rmr89_p1_sigma of 100 with rmr89_p1_val
        ' of 7 lands at (100,70); radius 10 equals one grid row.
        Dim p1p As New G2dPunto(rmr89_p1_sigma, rmr89_p1_val * 10)
        cad_P1.CadAggiungiCerchio(p1p, 10, , Color.Lime)

        ' Drawing is re-enabled only after all geometry is added, and the view is then fitted to
        ' the finished content.
        cad_P1.CadSospendiDisegno = False
        cad_P1.CadVistaOttimizza()
    End Sub
    ''' <summary>
    ''' Builds the P2 chart in a 100 by 80 frame: x is the input from 0 to 100, and y is the
    ''' function result times 4, so results 0 to 20 fill the height.
    ''' </summary>
    Public Sub DisegnaP2(Optional ByVal txt As Boolean = False)

        cad_P2.CadSvuotaTutto()
        cad_P2.CadSospendiDisegno = True

        Dim p_all As New G2d.Allineamento

        Dim st As New CadStileTesto
        st = cad_P2.CadStili.AggiungiStileTesto(0.35, "Arial", True)
        Dim str As New CadStileTratto
        str = cad_P2.CadStili.AggiungiStileTratto(0.01, True)

        Dim p1 As New G2dPunto(0, 0)
        Dim p2 As New G2dPunto(100, 0)
        Dim p3 As New G2dPunto(100, 80)
        Dim p4 As New G2dPunto(0, 80)

        cad_P2.CadAggiungiSegmento(p1, p2, , Color.Black)
        cad_P2.CadAggiungiSegmento(p2, p3, , Color.Black)
        cad_P2.CadAggiungiSegmento(p3, p4, , Color.Black)
        cad_P2.CadAggiungiSegmento(p4, p1, , Color.Black)
        Dim i As Integer

        ' Rows fall every 4 units, with 21 labels from 0 to 20 placed 3 units left of the frame;
        ' only rows 1 to 19 are drawn as grid lines.
        For i = 0 To 20

            Dim ps1 As New G2dPunto
            Dim ps2 As New G2dPunto
            ps1 = p1.Traslato(0, 4 * i)
            ps2 = p2.Traslato(0, 4 * i)
            If (i < 20 And i > 0) Then
                cad_P2.CadAggiungiSegmento(ps1, ps2, , Color.LightGray)
            End If
            cad_P2.CadAggiungiTesto(ps1.Traslato(-3, 0), i.ToString(), 0, p_all, , Color.Black)
        Next

        'Y
        For i = 0 To 10

            ' Columns fall every 10 units up to x=100, each labelled with its x value 3 units
            ' below the frame.
            Dim ps1 As New G2dPunto
            Dim ps2 As New G2dPunto
            ps1 = p1.Traslato(10 * i, 0)
            ps2 = p4.Traslato(10 * i, 0)
            If (i < 10 And i > 0) Then
                cad_P2.CadAggiungiSegmento(ps1, ps2, , Color.LightGray)
            End If
            cad_P2.CadAggiungiTesto(ps1.Traslato(0, -3), (i * 10).ToString(), 0, p_all, , Color.Black)
        Next

        'TESTI
        If txt Then

            ' Same title layout as P1, with the 9-unit offset matching this smaller frame.
            Dim pTxt As New G2dPunto
            Dim pTxt1 As New G2dPunto
            pTxt = G2d.PuntoMedio(p1, p2, 0.5)
            pTxt1 = G2d.PuntoMedio(p1, p4, 0.5)
            cad_P2.CadAggiungiTesto(pTxt.Traslato(0, -9), "RQD (%)", 0, p_all, , Color.Black)
            cad_P2.CadAggiungiTesto(pTxt1.Traslato(-9, 0), "parametro P2", Math.PI / 2, p_all, , Color.Black)
        End If
        ' Ten vertices sample x=0 to 90 and scale by 4, so a result of 12.5 plots at y=50; the
        ' last vertex is pinned to corner p3 at (100,80), the top of the scale.
        Dim pline As New G2dPolilinea(11)
        pline.Vertice(0) = New G2dPunto(0, Module1_grc.RMR89_CalcolaP2(0, True) * 4)
        pline.Vertice(1) = New G2dPunto(10, Module1_grc.RMR89_CalcolaP2(10, True) * 4)
        pline.Vertice(2) = New G2dPunto(20, Module1_grc.RMR89_CalcolaP2(20, True) * 4)
        pline.Vertice(3) = New G2dPunto(30, Module1_grc.RMR89_CalcolaP2(30, True) * 4)
        pline.Vertice(4) = New G2dPunto(40, Module1_grc.RMR89_CalcolaP2(40, True) * 4)
        pline.Vertice(5) = New G2dPunto(50, Module1_grc.RMR89_CalcolaP2(50, True) * 4)
        pline.Vertice(6) = New G2dPunto(60, Module1_grc.RMR89_CalcolaP2(60, True) * 4)
        pline.Vertice(7) = New G2dPunto(70, Module1_grc.RMR89_CalcolaP2(70, True) * 4)
        pline.Vertice(8) = New G2dPunto(80, Module1_grc.RMR89_CalcolaP2(80, True) * 4)
        pline.Vertice(9) = New G2dPunto(90, Module1_grc.RMR89_CalcolaP2(90, True) * 4)
        pline.Vertice(10) = p3
        cad_P2.CadAggiungiPolilinea(pline, , Color.Red)

        ' rmr89_p2_rqd is used directly as x and rmr89_p2_val times 4 as y, matching the curve's
        ' coordinates; radius 5.
        Dim p1p As New G2dPunto(rmr89_p2_rqd, rmr89_p2_val * 4)
        cad_P2.CadAggiungiCerchio(p1p, 5, , Color.Lime)

        cad_P2.CadSospendiDisegno = False
        cad_P2.CadVistaOttimizza()
    End Sub
    ''' <summary>
    ''' Builds the P3 chart in a 2000 by 2000 frame: x is spacing in metres times 1000, and y is the
    ''' function result times 100, so results 0 to 20 fill the height.
    ''' </summary>
    Public Sub DisegnaP3(Optional ByVal txt As Boolean = False)

        cad_P3.CadSvuotaTutto()
        cad_P3.CadSospendiDisegno = True

        Dim p_all As New G2d.Allineamento

        Dim st As New CadStileTesto
        st = cad_P3.CadStili.AggiungiStileTesto(10, "Arial", True)
        Dim str As New CadStileTratto
        str = cad_P3.CadStili.AggiungiStileTratto(1, True)

        Dim p1 As New G2dPunto(0, 0)
        Dim p2 As New G2dPunto(2000, 0)
        Dim p3 As New G2dPunto(2000, 2000)
        Dim p4 As New G2dPunto(0, 2000)

        cad_P3.CadAggiungiSegmento(p1, p2, , Color.Black)
        cad_P3.CadAggiungiSegmento(p2, p3, , Color.Black)
        cad_P3.CadAggiungiSegmento(p3, p4, , Color.Black)
        cad_P3.CadAggiungiSegmento(p4, p1, , Color.Black)
        Dim i As Integer

        ' Rows fall every 100 units, labelled 0 to 20 and placed 100 units left of the frame.
        For i = 0 To 20

            Dim ps1 As New G2dPunto
            Dim ps2 As New G2dPunto
            ps1 = p1.Traslato(0, 100 * i)
            ps2 = p2.Traslato(0, 100 * i)
            If (i < 20 And i > 0) Then
                cad_P3.CadAggiungiSegmento(ps1, ps2, , Color.LightGray)
            End If
            cad_P3.CadAggiungiTesto(ps1.Traslato(-100, 0), i.ToString(), 0, p_all, , Color.Black)
        Next

        'Y
        For i = 0 To 10

            ' Columns fall every 200 units, but labels show metres: i=3 gives 600/1000 = 0.6,
            ' because VB "/" yields a Double, and ToString uses the current culture, so the
            ' decimal separator may be a comma.
            Dim ps1 As New G2dPunto
            Dim ps2 As New G2dPunto
            ps1 = p1.Traslato(200 * i, 0)
            ps2 = p4.Traslato(200 * i, 0)
            If (i < 10 And i > 0) Then
                cad_P3.CadAggiungiSegmento(ps1, ps2, , Color.LightGray)
            End If
            cad_P3.CadAggiungiTesto(ps1.Traslato(0, -100), ((i * 200) / 1000).ToString(), 0, p_all, , Color.Black)
        Next

        'TESTI
        If txt Then

            ' The 250-unit title offset matches this frame's scale.
            Dim pTxt As New G2dPunto
            Dim pTxt1 As New G2dPunto
            pTxt = G2d.PuntoMedio(p1, p2, 0.5)
            pTxt1 = G2d.PuntoMedio(p1, p4, 0.5)
            cad_P3.CadAggiungiTesto(pTxt.Traslato(0, -250), "Spaziatura (m)", 0, p_all, , Color.Black)
            cad_P3.CadAggiungiTesto(pTxt1.Traslato(-250, 0), "parametro P3", Math.PI / 2, p_all, , Color.Black)
        End If
        ' The function receives metres (0, 0.2 ... 1.8) while each vertex x is that value times
        ' 1000; the last vertex is pinned to (2000,2000), meaning value 20 at 2 m.
        Dim pline As New G2dPolilinea(11)
        pline.Vertice(0) = New G2dPunto(0, Module1_grc.RMR89_CalcolaP3(0, True) * 100)
        pline.Vertice(1) = New G2dPunto(200, Module1_grc.RMR89_CalcolaP3(0.2, True) * 100)
        pline.Vertice(2) = New G2dPunto(400, Module1_grc.RMR89_CalcolaP3(0.4, True) * 100)
        pline.Vertice(3) = New G2dPunto(600, Module1_grc.RMR89_CalcolaP3(0.6, True) * 100)
        pline.Vertice(4) = New G2dPunto(800, Module1_grc.RMR89_CalcolaP3(0.8, True) * 100)
        pline.Vertice(5) = New G2dPunto(1000, Module1_grc.RMR89_CalcolaP3(1, True) * 100)
        pline.Vertice(6) = New G2dPunto(1200, Module1_grc.RMR89_CalcolaP3(1.2, True) * 100)
        pline.Vertice(7) = New G2dPunto(1400, Module1_grc.RMR89_CalcolaP3(1.4, True) * 100)
        pline.Vertice(8) = New G2dPunto(1600, Module1_grc.RMR89_CalcolaP3(1.6, True) * 100)
        pline.Vertice(9) = New G2dPunto(1800, Module1_grc.RMR89_CalcolaP3(1.8, True) * 100)
        pline.Vertice(10) = p3
        cad_P3.CadAggiungiPolilinea(pline, , Color.Red)

        ' Spacing is scaled like the curve, so 0.45 m plots at x=450; radius 130 suits the large
        ' frame.
        Dim p1p As New G2dPunto(rmr89_p3_spaz * 1000, rmr89_p3_val * 100)
        cad_P3.CadAggiungiCerchio(p1p, 130, , Color.Lime)

        cad_P3.CadSospendiDisegno = False
        cad_P3.CadVistaOttimizza()
    End Sub
#End Region
    ''' <summary>
    ''' Puts all three panels back into the stack first, each 150 by 110 at x=403 and 112 apart
    ''' vertically, then handles the panel chosen by ind; p_m=1 enlarges it to 300 by 220 at
    ''' (397,56), hides the other two and redraws with titles, while any other p_m keeps the stack
    ''' and redraws without titles.
    ''' </summary>
    Public Sub DimensioniRiquadri(ByVal ind As Integer, ByVal p_m As Integer)
        p_p1.Size = New Size(150, 110)
        p_p2.Size = New Size(150, 110)
        p_p3.Size = New Size(150, 110)
        p_p1.Visible = True
        p_p2.Visible = True
        p_p3.Visible = True
        p_p1.Location = New Point(403, 5)
        p_p2.Location = New Point(403, 117)
        p_p3.Location = New Point(403, 229)
        ' For an ind other than 1, 2 or 3, only the stacked layout is restored and no chart is
        ' redrawn.
        Select Case ind
            Case 1
                If p_m = 1 Then
                    p_p1.Size = New Size(300, 220)
                    p_p1.Location = New Point(397, 56)
                    p_p2.Visible = False
                    p_p3.Visible = False
                    DisegnaP1(True)
                Else
                    DisegnaP1(False)
                End If
                cad_P1.CadVistaOttimizza()
            Case 2
                If p_m = 1 Then
                    p_p1.Visible = False
                    p_p2.Size = New Size(300, 220)
                    p_p2.Location = New Point(397, 56)
                    p_p3.Visible = False
                    DisegnaP2(True)
                Else
                    DisegnaP2(False)
                End If
                cad_P2.CadVistaOttimizza()
            Case 3
                If p_m = 1 Then
                    p_p1.Visible = False
                    p_p2.Visible = False
                    p_p3.Size = New Size(300, 220)
                    p_p3.Location = New Point(397, 56)
                    DisegnaP3(True)
                Else
                    DisegnaP3(False)
                End If
                cad_P3.CadVistaOttimizza()
        End Select
    End Sub
#Region "maximizza P1/P2/P3"
    ''' <summary>
    ''' Plus button of panel 1: enlarges the P1 chart and shows its axis titles.
    ''' </summary>
    Private Sub p_p1_piu_MouseDown(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs) _
                                  Handles p_p1_piu.MouseDown
        DimensioniRiquadri(1, 1)
    End Sub
    ''' <summary>
    ''' Minus button of panel 1: returns to the stack and redraws P1 without titles.
    ''' </summary>
    Private Sub p_p1_meno_MouseDown(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs) _
                                  Handles p_p1_meno.MouseDown
        DimensioniRiquadri(1, 0)
    End Sub
    ''' <summary>
    ''' Plus button of panel 2: enlarges the P2 chart.
    ''' </summary>
    Private Sub p_p2_piu_MouseDown(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs) _
                                  Handles p_p2_piu.MouseDown
        DimensioniRiquadri(2, 1)
    End Sub
    ''' <summary>
    ''' Minus button of panel 2: restores the stack with P2 untitled.
    ''' </summary>
    Private Sub p_p2_meno_MouseDown(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs) _
                                  Handles p_p2_meno.MouseDown
        DimensioniRiquadri(2, 0)
    End Sub
    ''' <summary>
    ''' Plus button of panel 3: enlarges the P3 chart.
    ''' </summary>
    Private Sub p_p3_piu_MouseDown(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs) _
                                  Handles p_p3_piu.MouseDown
        DimensioniRiquadri(3, 1)
    End Sub
    ''' <summary>
    ''' Minus button of panel 3: restores the stack with P3 untitled.
    ''' </summary>
    Private Sub p_p3_meno_MouseDown(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs) _
                                  Handles p_p3_meno.MouseDown
        DimensioniRiquadri(3, 0)
    End Sub
#End Region
#Region "Salva P1/P2/P3"
    ''' <summary>
    ''' Exports the P1 drawing as JPEG to the chosen file; cancelling the dialog does nothing.
    ''' </summary>
    Private Sub SalvaImmagineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaImmagineToolStripMenuItem.Click
        ' The filter is set again on every save because SaveFileDialog1 is also handed to
        ' g_dp.ProgSalvaDXF for the DXF exports.
        SaveFileDialog1.Filter = "File GeoRocce (*.jpg )|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The bitmap is produced by CadImmagineBitmap(500); Finally disposes it whether or not
            ' Save succeeds, and a failed save only shows the exception message.
            Dim bmp As Bitmap = Me.cad_P1.CadImmagineBitmap(500)
            Try
                bmp.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                bmp.Dispose()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Exports the P1 drawing through g_dp.ProgSalvaDXF with EsportaRetini turned off, passing it
    ''' the shared dialog.
    ''' </summary>
    Private Sub SalvaDXFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaDXFToolStripMenuItem.Click
        Dim opz_dxf As New Cad.OpzEsportaDxf
        opz_dxf.EsportaRetini = False
        g_dp.ProgSalvaDXF(SaveFileDialog1, cad_P1, opz_dxf)
    End Sub
    ''' <summary>
    ''' Same JPEG export as for P1, but taken from cad_P2.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        SaveFileDialog1.Filter = "File GeoRocce (*.jpg )|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim bmp As Bitmap = Me.cad_P2.CadImmagineBitmap(500)
            Try
                bmp.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                bmp.Dispose()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' DXF export of cad_P2 with the same options as P1.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim opz_dxf As New Cad.OpzEsportaDxf
        opz_dxf.EsportaRetini = False
        g_dp.ProgSalvaDXF(SaveFileDialog1, cad_P2, opz_dxf)
    End Sub
    ''' <summary>
    ''' JPEG export of cad_P3, with the same dialog setup and disposal.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        SaveFileDialog1.Filter = "File GeoRocce (*.jpg )|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim bmp As Bitmap = Me.cad_P3.CadImmagineBitmap(500)
            Try
                bmp.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                bmp.Dispose()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' DXF export of cad_P3 with EsportaRetini turned off.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim opz_dxf As New Cad.OpzEsportaDxf
        opz_dxf.EsportaRetini = False
        g_dp.ProgSalvaDXF(SaveFileDialog1, cad_P3, opz_dxf)
    End Sub
#End Region

End Class

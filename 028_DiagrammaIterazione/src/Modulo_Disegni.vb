' Draws a two-axis scatter diagram into an ICadDisegno from the shared DI1_* arrays and extents,
' and loads and places raster images. ScaleGrafico must run first: it sets scasc and scord, and
' every drawing routine multiplies data coordinates by them. A caller then adds axes, tick marks
' with values, per-group point clouds, contour segments with group numbers, a colour legend and
' optional solicitation points. colore_gruppo keeps the point, contour, label and legend colours
' of each group index in step. Most routines return at once when DI1_numgru is 0.
Imports MideVan
Imports MideVan.G2d

Public Module Modulo_Disegni
    ''' <summary>
    ''' Factor from data units to drawing units on the horizontal axis, set by ScaleGrafico and read
    ''' by every drawing routine.
    ''' </summary>
    Public scasc As Double
    ''' <summary>
    ''' Same as scasc for the vertical axis.
    ''' </summary>
    Public scord As Double
    ''' <summary>
    ''' Maps each data span onto 200 drawing units. When the span is not zero, span times factor is
    ''' always 200. A zero span gets factor 1, which also avoids dividing by zero.
    ''' </summary>
    Public Sub ScaleGrafico()
        If Math.Abs(DI1_ascpun_maxmax - DI1_ascpun_minmin) <> 0 Then
            ' Example: x from -50 to 150 spans 200 and gives scasc = 1. x from 0 to 400 gives
            ' scasc = 0.5.
            scasc = 200 / Math.Abs(DI1_ascpun_maxmax - DI1_ascpun_minmin)
        Else
            scasc = 1
        End If

        If Math.Abs(DI1_ordpun_maxmax - DI1_ordpun_minmin) <> 0 Then
            scord = 200 / Math.Abs(DI1_ordpun_maxmax - DI1_ordpun_minmin)
        Else
            scord = 1
        End If
    End Sub

    ''' <summary>
    ''' Draws both axes through the origin as arrows, then labels their far ends. The labels are N
    ''' and Mz for the three straight-bending section types, and X and Y otherwise.
    ''' </summary>
    Public Sub disegna_assi(ByVal dis As ICadDisegno)
        Dim ll As Double, hh As Double
        Dim a, b, c, d, e, ac As G2dPunto
        Dim al As G2d.Allineamento
        Dim stilev As MideVan.CadStileVettore
        Dim stilet As MideVan.CadStileTesto


        If DI1_numgru = 0 Then Return

        ' These spans are in data units. They are scaled only after the 8% margin is added below.
        ll = Math.Abs(DI1_ascpun_maxmax - DI1_ascpun_minmin)
        hh = Math.Abs(DI1_ordpun_maxmax - DI1_ordpun_minmin)

        al = New G2d.Allineamento(G2d.AllinOriz.center, G2d.AllinVert.up)
        stilev = dis.Stili.AggiungiStileVettore(3, "Arial", True)
        stilev.Asta.Spessore = 0.5
        stilev.DimensioniPuntaFreccia = 8
        stilev.DistanzaTestoLinea = 4
        stilev.StilePuntaFreccia = MideVan.Cad.TipoPuntaFreccia.daDxSoloDuaLinee
        stilev.Testo.Altezza = 8
        stilev.ScalaAstaDaModulo = 1

        ' Each axis runs 8% of its span past both extremes. Example: x in 0..100 gives scasc = 2,
        ' so the axis runs from -16 to 216.
        a = New G2dPunto((DI1_ascpun_minmin - ll * 0.08) * scasc, 0)
        b = New G2dPunto((DI1_ascpun_maxmax + ll * 0.08) * scasc, 0)
        Dim vettore1 As G2dVettore
        vettore1 = New G2dVettore(a, b)
        dis.AggiungiVettore(a, vettore1, True, "", al, " ", Color.Black)
        ' The shaft is added again as a plain segment over the same endpoints as the vector above.
        dis.AggiungiSegmento(a, b, "", Color.Black)

        c = New G2dPunto(0, (DI1_ordpun_minmin - hh * 0.08) * scord)
        d = New G2dPunto(0, (DI1_ordpun_maxmax + hh * 0.08) * scord)

        Dim vettore2 As G2dVettore
        vettore2 = New G2dVettore(c, d)
        dis.AggiungiVettore(c, vettore2, True, "", al, " ", Color.Black)
        dis.AggiungiSegmento(c, d, "", Color.Black)

        stilet = dis.Stili.AggiungiStileTesto(5, "Arial", True)
        al = New G2d.Allineamento(G2d.AllinOriz.left, G2d.AllinVert.center)

        ' The x label sits just past the arrow tip. It is raised by one twentieth of the scaled
        ' top value plus 10%. The y label mirrors this near the top of the vertical axis.
        ac = New G2dPunto((DI1_ascpun_maxmax + ll * 0.08) * scasc, (DI1_ordpun_maxmax + hh * 0.1) * scord / 20)
        e = New G2dPunto((DI1_ascpun_maxmax + ll * 0.1) * scasc / 20, (DI1_ordpun_maxmax + hh * 0.1) * scord)

        ' Labels are skipped only when all four extremes are exactly zero.
        If DI1_ascpun_maxmax <> 0 Or _
            DI1_ordpun_maxmax <> 0 Or _
            DI1_ascpun_minmin <> 0 Or _
            DI1_ordpun_minmin <> 0 Then

            ' The N/Mz pairing matches disegna_terne and disegna_terne_utente, which plot axial
            ' force on x and moment on y for these same three types.
            If DI1_tipsez = "Pressoflessione_retta_totali" Or _
                DI1_tipsez = "Pressoflessione_retta_freddo" Or _
                DI1_tipsez = "Pressoflessione_retta_caldo" Then
                dis.AggiungiTesto(ac, "N", 0, al, "", Color.Black)
                dis.AggiungiTesto(e, "Mz", 0, al, "", Color.Black)
            Else
                dis.AggiungiTesto(ac, "X", 0, al, "", Color.Black)
                dis.AggiungiTesto(e, "Y", 0, al, "", Color.Black)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws tick marks along both axes, with optional value labels, in four passes: positive x,
    ''' negative x, positive y, negative y. Each pass steps out from the origin by a rounded
    ''' interval. It clamps its last tick to the data extreme and stops there.
    ''' </summary>
    Public Sub disegna_tacche_assi(ByVal dis As ICadDisegno, ByVal indici As Boolean)
        Dim numeinix As Integer = 8 'numeri intervalli su x 
        Dim numeiniy As Integer = 8 'numeri intervalli su y
        Dim A, B As G2d.Allineamento
        Dim ritinix As Double 'spostamento su x dei dati
        Dim ritiniy As Double 'spostamento su y dei dati
        Dim il As Integer

        Dim ll, hh As Double
        Dim ac, bc As G2dPunto

        If DI1_numgru = 0 Then Return

        A = New G2d.Allineamento(G2d.AllinOriz.center, G2d.AllinVert.bottom)
        B = New G2d.Allineamento(G2d.AllinOriz.center, G2d.AllinVert.up)

        dis.Stili.AggiungiStileTesto(CInt(dimensione_testi2()), "Arial", True)
        ' These spans are in drawing units, unlike in the other routines. With a non-zero data
        ' span each is 200.
        ll = Math.Abs(DI1_ascpun_maxmax * scasc - DI1_ascpun_minmin * scasc)
        hh = Math.Abs(DI1_ordpun_maxmax * scord - DI1_ordpun_minmin * scord)

        ' The step aims at about eight intervals. The data step is rounded by arrotondaintervallo_
        ' and then converted to drawing units.
        ritinix = arrotondaintervallo_((DI1_ascpun_maxmax - DI1_ascpun_minmin) / numeinix, 100, 0, 0) * scasc
        ritiniy = arrotondaintervallo_((DI1_ordpun_maxmax - DI1_ordpun_minmin) / numeiniy, 100, 0, 0) * scord

        numeinix = CInt(Math.Round(ll / ritinix)) 'assegna i numeri di intervalli all'interno dell'edit text
        numeiniy = CInt(Math.Round(hh / ritiniy))

        ' Horizontal-axis ticks are vertical strokes reaching hh/64 above and below the axis,
        ' which is 3.125 units when hh is 200.
        ac = New G2dPunto(0, hh / 64)
        bc = New G2dPunto(0, -hh / 64)

        ' The +1 makes the loop always take one step past the extreme, so the clamped end tick is
        ' drawn. Example: with a step of 25 and a scaled max of 200 there are 9 passes. Ticks go
        ' at 25..175. At 200 nothing is drawn, since 200 is neither above 200 nor below 197. At
        ' 225 the tick clamps to 200 and the loop exits. If every x is negative, the first step
        ' already passes the maximum, so only a tick at the maximum is drawn.
        For il = 1 To CInt(Math.Ceiling(Math.Abs(DI1_ascpun_maxmax * scasc) / ritinix)) + 1
            ac.x = ac.x + ritinix
            bc.x = ac.x
            If ac.x > DI1_ascpun_maxmax * scasc Then
                ac.x = DI1_ascpun_maxmax * scasc
                bc.x = ac.x
                dis.AggiungiSegmento(ac, bc, "", Color.Black)
                ' Dividing by scasc turns the label back into data units. N0 rounds it to a whole
                ' number with group separators. The text is rotated a quarter turn.
                If indici = True Then dis.AggiungiTesto(ac, String.Format("{0:N0}", (bc.x / scasc)), Math.PI / 2, A, "", Color.Black)
                Exit For
            ElseIf ac.x < DI1_ascpun_maxmax * scasc - 3 Then
                dis.AggiungiSegmento(ac, bc, "", Color.Black)
                If indici = True Then dis.AggiungiTesto(ac, String.Format("{0:N0}", (bc.x / scasc)), Math.PI / 2, A, "", Color.Black)
            End If
        Next

        ac = New G2dPunto(0, hh / 64)
        bc = New G2dPunto(0, -hh / 64)
        ' The step count reaches past the minimum, like the loop above past the maximum. When
        ' every x is positive, the first step is already below the minimum, so only a tick at the
        ' minimum is drawn.
        For il = 1 To CInt(Math.Ceiling(Math.Abs(DI1_ascpun_minmin * scasc) / ritinix)) + 1
            ac.x = ac.x - ritinix
            bc.x = ac.x
            If ac.x < DI1_ascpun_minmin * scasc Then
                ac.x = DI1_ascpun_minmin * scasc
                bc.x = ac.x
                dis.AggiungiSegmento(ac, bc, "", Color.Black)
                If indici = True Then dis.AggiungiTesto(ac, String.Format("{0:N0}", (bc.x / scasc)), Math.PI / 2, A, "", Color.Black)
                Exit For
            ElseIf ac.x > DI1_ascpun_minmin * scasc + 3 Then
                dis.AggiungiSegmento(ac, bc, "", Color.Black)
                If indici = True Then dis.AggiungiTesto(ac, String.Format("{0:N0}", (bc.x / scasc)), Math.PI / 2, A, "", Color.Black)
            End If
        Next

        ' Vertical-axis ticks are horizontal strokes of half-length ll/64. These two passes follow
        ' the same stepping, clamping and 3-unit skip as the x passes.
        ac = New G2dPunto(ll / 64, 0)
        bc = New G2dPunto(-ll / 64, 0)
        For il = 1 To CInt(Math.Ceiling(Math.Abs(DI1_ordpun_maxmax * scord) / ritiniy)) + 1
            ac.y = ac.y + ritiniy
            bc.y = ac.y
            If ac.y > DI1_ordpun_maxmax * scord Then
                ac.y = DI1_ordpun_maxmax * scord
                bc.y = ac.y
                dis.AggiungiSegmento(ac, bc, "", Color.Black)
                If indici = True Then dis.AggiungiTesto(ac, String.Format("{0:N0}", (ac.y / (scord))), 0, B, "", Color.Black)
                Exit For
            ElseIf ac.y < DI1_ordpun_maxmax * scord - 3 Then
                dis.AggiungiSegmento(ac, bc, "", Color.Black)
                If indici = True Then dis.AggiungiTesto(ac, String.Format("{0:N0}", (ac.y / scord)), 0, B, "", Color.Black)
            End If
        Next

        ac = New G2dPunto(ll / 64, 0)
        bc = New G2dPunto(-ll / 64, 0)
        For il = 1 To CInt(Math.Ceiling(Math.Abs(DI1_ordpun_minmin * scord) / ritiniy)) + 1
            ac.y = ac.y - ritiniy
            bc.y = ac.y
            If ac.y < DI1_ordpun_minmin * scord Then
                ac.y = DI1_ordpun_minmin * scord
                bc.y = ac.y
                dis.AggiungiSegmento(ac, bc, "", Color.Black)
                If indici = True Then dis.AggiungiTesto(ac, String.Format("{0:N0}", (ac.y / scord)), 0, B, "", Color.Black)
                Exit For
            ElseIf ac.y > DI1_ordpun_minmin * scord + 3 Then
                dis.AggiungiSegmento(ac, bc, "", Color.Black)
                If indici = True Then dis.AggiungiTesto(ac, String.Format("{0:N0}", (ac.y / scord)), 0, B, "", Color.Black)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one coloured box per group, stacked downward to the right of the plot, each with its
    ''' 1-based number and DI1_desgru description.
    ''' </summary>
    Public Sub disegna_legenda(ByVal dis As ICadDisegno)
        Dim ll As Double, hh As Double
        Dim ptorig As G2dPoligono
        Dim B As G2d.Allineamento
        Dim i As Integer ' contatore
        Dim ace As G2dPunto

        If DI1_numgru = 0 Then
            Return
        End If

        ll = Math.Abs(DI1_ascpun_maxmax - DI1_ascpun_minmin)
        hh = Math.Abs(DI1_ordpun_maxmax - DI1_ordpun_minmin)

        B = New G2d.Allineamento(G2d.AllinOriz.center, G2d.AllinVert.up)
        dis.Stili.AggiungiStileTesto(CInt(dimensione_testi()), "Arial", True)
        For i = 0 To DI1_numgru - 1
            ptorig = New G2dPoligono(4)

            ' Boxes span from 10% to 12.5% of the x span beyond the maximum. When the scaled
            ' height is 200, each box is 5 units tall and rows step down 6 units: row i runs from
            ' -6i to 5-6i, leaving a 1-unit gap.
            ace = New G2dPunto((DI1_ascpun_maxmax + ll * 0.1) * scasc, 0 - (hh * 0.025) * i * scord - (1 * i))
            ptorig.Vertice(0) = ace

            ace = New G2dPunto((DI1_ascpun_maxmax + ll * 0.125) * scasc, 0 - (hh * 0.025) * i * scord - (1 * i))
            ptorig.Vertice(1) = ace

            ace = New G2dPunto((DI1_ascpun_maxmax + ll * 0.125) * scasc, (hh * scord) * 0.025 - hh * 0.025 * i * scord - 1 * i)
            ptorig.Vertice(2) = ace

            ace = New G2dPunto((DI1_ascpun_maxmax + ll * 0.1) * scasc, (hh * scord) * 0.025 - (hh * 0.025) * i * scord - (1 * i))
            ptorig.Vertice(3) = ace

            dis.AggiungiPoligono(ptorig, "", colore_gruppo(i))

            Dim gruppo As String = DI1_desgru(i)
            ' The text is anchored at vertex 1, the bottom-right corner of the box.
            dis.AggiungiTesto(ptorig.Vertice(1), String.Format(" {0} ({1})", i + 1, gruppo), 0, B, "", Color.Black)

        Next
    End Sub

    ''' <summary>
    ''' Plots each point of group ind as a circle sized by dimensione_punti, in that group's colour.
    ''' </summary>
    Public Sub disegna_Asc_Ord(ByVal dis As ICadDisegno, ByVal ind As Integer)
        Dim i As Integer
        Dim ace As G2dPunto

        If DI1_numgru = 0 Then
            Return
        End If

        ' Indices run from 0 through DI1_numpgr(ind) inclusive.
        For i = 0 To DI1_numpgr(ind)
            ace = New G2dPunto(DI1_ascpun(ind, i) * scasc, DI1_ordpun(ind, i) * scord)
            dis.AggiungiCerchio(ace, dimensione_punti, "", colore_gruppo(ind))
        Next

    End Sub
    ''' <summary>
    ''' Draws the contour segments of each visible group in its colour. Group isp gets an extra line
    ''' style, which is reset afterwards.
    ''' </summary>
    Public Sub disegna_Contorni(ByVal dis As ICadDisegno, ByVal isp As Integer)
        Dim i As Integer
        Dim k As Integer
        Dim p, p1 As G2dPunto
        Dim ban As CadStileTratto
        Dim B As G2d.Allineamento

        B = New G2d.Allineamento(G2d.AllinOriz.center, G2d.AllinVert.up)

        If DI1_numgru = 0 Then
            Return
        End If

        For i = 0 To DI1_numgru - 1
            ' The GoTo jumps to the end of the loop body, so hidden groups draw nothing and leave
            ' the line style untouched.
            If DI1_segvis(i) = False Then GoTo iproxrita
            ' The style is added before group isp's segments, so only they are drawn with it.
            ' AttivaStileTratto(0) below restores style 0 for the next groups.
            If i = isp Then ban = dis.Stili.AggiungiStileTratto(2, True)
            For k = 0 To DI1_segnum(i) - 1
                ' DI1_segip1 and DI1_segip2 hold, per segment, the indices of its two endpoints in
                ' the group's point arrays.
                p = New G2dPunto(DI1_ascpun(i, DI1_segip1(i, k)) * scasc, DI1_ordpun(i, DI1_segip1(i, k)) * scord)
                p1 = New G2dPunto(DI1_ascpun(i, DI1_segip2(i, k)) * scasc, DI1_ordpun(i, DI1_segip2(i, k)) * scord)
                dis.AggiungiSegmento(p, p1, "", colore_gruppo(i))
            Next
            dis.Stili.AttivaStileTratto(0)
iproxrita:
        Next

    End Sub
    ''' <summary>
    ''' Writes each visible group's 1-based number in its colour at one point of its contour.
    ''' </summary>
    Public Sub disegna_contorni_testo(ByVal dis As ICadDisegno, ByVal isp As Integer)
        Dim i As Integer
        Dim p As G2dPunto
        Dim B As G2d.Allineamento

        B = New G2d.Allineamento(G2d.AllinOriz.center, G2d.AllinVert.up)

        If DI1_numgru = 0 Then
            Return
        End If

        For i = 0 To DI1_numgru - 1
            If DI1_segvis(i) = False Then GoTo iproxrita
            ' DI1_segpbt(i) selects which point of group i anchors the number.
            p = New G2dPunto(DI1_ascpun(i, DI1_segpbt(i)) * scasc, DI1_ordpun(i, DI1_segpbt(i)) * scord)
            dis.AggiungiTesto(p, String.Format("{0}", (i + 1)), 0, B, "", colore_gruppo(i))
iproxrita:
        Next

    End Sub

    ''' <summary>
    ''' Plots the DI1_numsol solicitation pairs as black circles, with optional 1-based numbers.
    ''' This happens only for the three straight-bending section types.
    ''' </summary>
    Public Sub disegna_terne(ByVal dis As ICadDisegno, ByVal indici As Boolean)
        Dim i As Integer
        Dim p As G2dPunto
        Dim B As G2d.Allineamento

        B = New G2d.Allineamento(G2d.AllinOriz.center, G2d.AllinVert.up)

        If DI1_tipsez = "Pressoflessione_retta_totali" Or _
            DI1_tipsez = "Pressoflessione_retta_freddo" Or _
            DI1_tipsez = "Pressoflessione_retta_caldo" Then

            For i = 0 To DI1_numsol - 1
                ' x is DI1_nsoll and y is DI1_mzsoll, matching the N and Mz axis labels.
                p = New G2dPunto(DI1_nsoll(i) * scasc, DI1_mzsoll(i) * scord)
                dis.AggiungiCerchio(p, dimensione_punti_terne, "", Color.Black)
                If indici = True Then
                    dis.AggiungiTesto(p, String.Format("{0}", (i + 1)), 0, B, "", Color.Black)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Plots the user-entered pairs as yellow dots with a black rim, labelled with letters. This
    ''' happens only for the three straight-bending section types.
    ''' </summary>
    Public Sub disegna_terne_utente(ByVal dis As ICadDisegno, ByVal indici As Boolean)
        Dim i As Integer
        Dim p As G2dPunto
        Dim B As G2d.Allineamento


        B = New G2d.Allineamento(G2d.AllinOriz.center, G2d.AllinVert.up)

        If DI1_tipsez = "Pressoflessione_retta_totali" Or _
            DI1_tipsez = "Pressoflessione_retta_freddo" Or _
                    DI1_tipsez = "Pressoflessione_retta_caldo" Then

            For i = 0 To DI1_numTern - 1
                p = New G2dPunto(DI1_val3ter(i) * scasc, DI1_val2ter(i) * scord)
                ' The black circle is one unit larger and drawn first, so the yellow one on top
                ' leaves a black outline.
                dis.AggiungiCerchio(p, dimensione_punti_terne + 1, "", Color.Black)
                dis.AggiungiCerchio(p, dimensione_punti_terne, "", Color.Yellow)
                If indici = True Then
                    ' Labels run A, B, C and so on from character code 65. The sequence is not
                    ' wrapped, so i = 26 gives "[".
                    dis.AggiungiTesto(p, CStr(Chr(65 + i)), 0, B, "", Color.Black)


                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns the colour for group index i. The palette depends on the group count, so a given
    ''' index can change colour when groups are added.
    ''' </summary>
    Public Function colore_gruppo(ByVal i As Integer) As Color

        ' For 1 to 10 groups, each palette goes from blue at index 0 to red at the last index.
        ' Example: with 4 groups, index 1 is (148, 21, 232). An index outside the palette hits no
        ' case and returns the default Color value.
        If DI1_numgru < 3 Then
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 255, 0, 0)
            End Select
        ElseIf DI1_numgru < 4 Then
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 240, 21, 240)
                Case 2
                    Return Color.FromArgb(255, 255, 0, 0)
            End Select
        ElseIf DI1_numgru < 5 Then
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 148, 21, 232)
                Case 2
                    Return Color.FromArgb(255, 240, 21, 240)
                Case 3
                    Return Color.FromArgb(255, 255, 0, 0)
            End Select
        ElseIf DI1_numgru < 6 Then
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 148, 21, 232)
                Case 2
                    Return Color.FromArgb(255, 240, 21, 240)
                Case 3
                    Return Color.FromArgb(255, 252, 133, 231)
                Case 4
                    Return Color.FromArgb(255, 255, 0, 0)
            End Select
        ElseIf DI1_numgru < 7 Then
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 97, 28, 255)
                Case 2
                    Return Color.FromArgb(255, 148, 21, 232)
                Case 3
                    Return Color.FromArgb(255, 190, 53, 236)
                Case 4
                    Return Color.FromArgb(255, 255, 83, 113)
                Case 5
                    Return Color.FromArgb(255, 255, 0, 0)
            End Select
        ElseIf DI1_numgru < 8 Then
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 97, 28, 255)
                Case 2
                    Return Color.FromArgb(255, 148, 21, 232)
                Case 3
                    Return Color.FromArgb(255, 190, 53, 236)
                Case 4
                    Return Color.FromArgb(255, 240, 21, 240)
                Case 5
                    Return Color.FromArgb(255, 255, 83, 113)
                Case 6
                    Return Color.FromArgb(255, 255, 0, 0)
            End Select
        ElseIf DI1_numgru < 9 Then
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 97, 28, 255)
                Case 2
                    Return Color.FromArgb(255, 148, 21, 232)
                Case 3
                    Return Color.FromArgb(255, 190, 53, 236)
                Case 4
                    Return Color.FromArgb(255, 240, 21, 240)
                Case 5
                    Return Color.FromArgb(255, 252, 133, 231)
                Case 6
                    Return Color.FromArgb(255, 255, 83, 113)
                Case 7
                    Return Color.FromArgb(255, 255, 0, 0)
            End Select
        ElseIf DI1_numgru < 10 Then
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 97, 28, 255)
                Case 2
                    Return Color.FromArgb(255, 148, 21, 232)
                Case 3
                    Return Color.FromArgb(255, 190, 53, 236)
                Case 4
                    Return Color.FromArgb(255, 240, 21, 240)
                Case 5
                    Return Color.FromArgb(255, 252, 133, 231)
                Case 6
                    Return Color.FromArgb(255, 255, 192, 203)
                Case 7
                    Return Color.FromArgb(255, 255, 83, 113)
                Case 8
                    Return Color.FromArgb(255, 255, 0, 0)
            End Select
        ElseIf DI1_numgru < 11 Then
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 97, 28, 255)
                Case 2
                    Return Color.FromArgb(255, 148, 21, 232)
                Case 3
                    Return Color.FromArgb(255, 190, 53, 236)
                Case 4
                    Return Color.FromArgb(255, 240, 21, 240)
                Case 5
                    Return Color.FromArgb(255, 252, 133, 231)
                Case 6
                    Return Color.FromArgb(255, 255, 192, 203)
                Case 7
                    Return Color.FromArgb(255, 255, 151, 169)
                Case 8
                    Return Color.FromArgb(255, 255, 83, 113)
                Case 9
                    Return Color.FromArgb(255, 255, 0, 0)
            End Select
        Else
            ' For 11 or more groups, a fixed 15-colour list repeats, so groups 0 and 15 share
            ' blue. A negative i stays negative under Mod and matches no case.
            i = i Mod 15
            Select Case i
                Case 0
                    Return Color.FromArgb(255, 0, 0, 255)
                Case 1
                    Return Color.FromArgb(255, 97, 28, 255)
                Case 2
                    Return Color.FromArgb(255, 148, 21, 232)
                Case 3
                    Return Color.FromArgb(255, 190, 53, 236)
                Case 4
                    Return Color.FromArgb(255, 240, 21, 240)
                Case 5
                    Return Color.FromArgb(255, 252, 133, 231)
                Case 6
                    Return Color.FromArgb(255, 255, 192, 203)
                Case 7
                    Return Color.FromArgb(255, 255, 136, 102)
                Case 8
                    Return Color.FromArgb(255, 255, 106, 133)
                Case 9
                    Return Color.FromArgb(255, 255, 0, 0)
                Case 10
                    Return Color.FromArgb(255, 255, 77, 32)
                Case 11
                    Return Color.FromArgb(255, 255, 130, 32)
                Case 12
                    Return Color.FromArgb(255, 255, 187, 32)
                Case 13
                    Return Color.FromArgb(255, 255, 225, 30)
                Case 14
                    Return Color.FromArgb(255, 255, 255, 0)
            End Select
        End If

    End Function
    ''' <summary>
    ''' Maps the setting 1, 2 or 3 to a circle size of the same number. Any other value falls
    ''' through and returns 0.
    ''' </summary>
    Public Function dimensione_punti() As Double
        If DI1_diamp = 1 Then
            Return 1
        ElseIf DI1_diamp = 2 Then
            Return 2
        ElseIf DI1_diamp = 3 Then
            Return 3
        End If
    End Function

    ''' <summary>
    ''' Same mapping as dimensione_punti, for the solicitation and user points.
    ''' </summary>
    Public Function dimensione_punti_terne() As Double
        If DI1_diamptern = 1 Then
            Return 1
        ElseIf DI1_diamptern = 2 Then
            Return 2
        ElseIf DI1_diamptern = 3 Then
            Return 3
        End If
    End Function

    ''' <summary>
    ''' Maps text-size setting 1..3 to heights 3..5. Other values return 0.
    ''' </summary>
    Public Function dimensione_testi() As Double
        If DI1_alttesto = 1 Then
            Return 3
        ElseIf DI1_alttesto = 2 Then
            Return 4
        ElseIf DI1_alttesto = 3 Then
            Return 5
        End If
    End Function

    ''' <summary>
    ''' Maps setting 1..3 to heights 2..4. disegna_tacche_assi passes the result through CInt for
    ''' the tick-label style.
    ''' </summary>
    Public Function dimensione_testi2() As Double
        If DI1_alttesto2 = 1 Then
            Return 2
        ElseIf DI1_alttesto2 = 2 Then
            Return 3
        ElseIf DI1_alttesto2 = 3 Then
            Return 4
        End If
    End Function

    ''' <summary>
    ''' Maps setting 1..3 to heights 4..6. Other values return 0.
    ''' </summary>
    Public Function dimensione_testi3() As Double
        If DI1_alttesto3 = 1 Then
            Return 4
        ElseIf DI1_alttesto3 = 2 Then
            Return 5
        ElseIf DI1_alttesto3 = 3 Then
            Return 6
        End If
    End Function
    ''' <summary>
    ''' Loads a JPEG embedded in the assembly under its manifest resource name.
    ''' </summary>
    Public Function LogoOmnia() As Image
        Dim assembly As System.Reflection.Assembly = _
           System.Reflection.Assembly.GetExecutingAssembly()
        Dim resourceName As String = "IS_DiagInt.LogoMideVan.jpg"
        ' GetManifestResourceStream returns Nothing for a name not in the manifest, and then
        ' FromStream fails. The stream is left open because GDI+ needs it for the image's whole
        ' lifetime.
        Dim stream As System.IO.Stream = assembly.GetManifestResourceStream(resourceName)
        Dim image As Image
        image = Image.FromStream(stream, True)
        Return image
    End Function
    ''' <summary>
    ''' Same as LogoOmnia for a second embedded JPEG.
    ''' </summary>
    Public Function LogoOmniaPiccolo() As Image
        Dim assembly As System.Reflection.Assembly = _
           System.Reflection.Assembly.GetExecutingAssembly()
        Dim resourceName As String = "IS_DiagInt.LogoMideVan3.jpg"
        Dim stream As System.IO.Stream = assembly.GetManifestResourceStream(resourceName)
        Dim image As Image
        image = Image.FromStream(stream, True)
        Return image
    End Function

    ''' <summary>
    ''' Draws img as large as fits inside ret, keeping its aspect ratio and centring it. This
    ''' overload treats ret as millimetres.
    ''' </summary>
    Public Sub DisegnaImmagineCentrata(ByVal g As System.Drawing.Graphics, _
                                   ByVal img As System.Drawing.Image, _
                                   ByVal ret As System.Drawing.RectangleF)

        ' Calculate the scale of the rectangle relative to the 
        ' image (larger number means more shrink).
        Dim retImg As RectangleF

        ' Pixels divided by dots per inch, times 25.4, gives the image's physical size in
        ' millimetres, which is then compared with the rectangle.
        Dim scale_y As Single = _
        CSng(25.4 * img.Height / img.VerticalResolution) / ret.Height
        Dim scale_x As Single = _
            CSng(25.4 * img.Width / img.HorizontalResolution) / ret.Width

        ' Use the larger scale.
        Dim scale As Single = Math.Max(scale_y, scale_x)

        ' Make the rectangle the right size for the image.
        retImg = New RectangleF(ret.X, ret.Y, ret.Width, ret.Height)
        retImg.Width = CSng(25.4 * img.Width / img.HorizontalResolution) / scale
        ' Example: 300×150 px at 100 dpi is 76.2×38.1 mm. Into a 50×50 rectangle the scale is
        ' 1.524, so the image is 50×25 and moves down 12.5. A scale below 1 enlarges a small
        ' image.
        retImg.X += 0.5F * (ret.Width - retImg.Width)
        retImg.Height = CSng(25.4 * img.Height / img.VerticalResolution) / scale
        retImg.Y += 0.5F * (ret.Height - retImg.Height)

        ' Draw the result onto the output image.
        g.DrawImage(img, retImg)
    End Sub
    ''' <summary>
    ''' Pixel version of the routine above. The image's pixel size is compared directly with an
    ''' integer rectangle.
    ''' </summary>
    Public Sub DisegnaImmagineCentrata(ByVal g As System.Drawing.Graphics, _
       ByVal img As System.Drawing.Image, _
       ByVal ret As System.Drawing.Rectangle)

        ' Calculate the scale of the rectangle relative to the 
        ' image (larger number means more shrink).
        Dim retImg As Rectangle

        ' "/" divides in floating point, so the ratios keep their fractions even though both
        ' operands are integers.
        Dim scale_y As Single = img.Height / ret.Height
        Dim scale_x As Single = img.Width / ret.Width

        ' Use the larger scale.
        Dim scale As Single = Math.Max(scale_y, scale_x)

        ' Make the rectangle the right size for the image.
        retImg = New Rectangle(ret.X, ret.Y, ret.Width, ret.Height)
        ' The Single result is converted to Integer on assignment. Centring then uses integer
        ' division. Example: 400×200 into 100×100 gives scale 4, a size of 100×50, and Y moved
        ' down 25.
        retImg.Width = CSng(img.Width / scale)
        retImg.X += (ret.Width - retImg.Width) \ 2
        retImg.Height = CSng(img.Height / scale)
        retImg.Y += (ret.Height - retImg.Height) \ 2

        ' Draw the result onto the output image.
        g.DrawImage(img, retImg)
    End Sub

End Module

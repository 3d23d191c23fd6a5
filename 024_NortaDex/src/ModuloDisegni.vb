' Builds drawing entities in a CAD drawing from the module-level gp_* arrays: reference axes,
' labels and circle markers at the vertices of each layer polygon and of the falda polygon, a load
' arrow, the grid or line of trial centres, and the arcs of the surfaces belonging to one centre.
' Text heights and marker radii come either from gp_hcoor_aut/gp_hcoord or from the drawing
' extents returned by CalcolaLimiti, so sizes follow the model scale. DisegnaMagliaCentri also
' writes gp_xcentro, gp_ycentro, gp_ncentri, gp_ragsup and gp_supgen while drawing. Named layers
' are always activated before SvuotaLivelloAttivo, because clearing acts on whichever layer is
' active.
Imports System.Text
Imports MideVan

Partial Public Module ModuloDisegni
    ''' <summary>
    ''' Draws unit x and y vectors from the origin in blue. Text height is 3 when gp_hcoor_aut is
    ''' set, otherwise gp_hcoord*10 (gp_hcoord = 0.25 gives 2.5).
    ''' </summary>
    Public Sub DisegnaAssi(ByVal dis As ICadDisegno)
        Dim altezzapt As Single
        If gp_hcoor_aut Then
            altezzapt = 3
        Else
            altezzapt = gp_hcoord * 10
        End If
        Dim stilevAsse As CadStileVettore = dis.Stili.AggiungiStileVettore(altezzapt, "Arial", False)
        stilevAsse.UsaLunghezzaMinAsta = True
        ' The vectors are unit length, so a minimum shaft of ten text heights (30 units with
        ' automatic height) keeps each arrow long enough to read next to its label.
        stilevAsse.LunghezzaMinAsta = 10 * altezzapt
        ' The x label is centred vertically beside its arrow, while the y label hangs from its top
        ' edge.
        Dim allinX As New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centro)
        Dim allinY As New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Sopra)
        dis.AggiungiVettore(G2dPunto.Zero, G2dVettore.VersoreIx, True, "x", allinX, "|asse x|", Color.Blue, stilevAsse.Indice)
        dis.AggiungiVettore(G2dPunto.Zero, G2dVettore.VersoreJy, True, "y", allinY, "|asse y|", Color.Blue, stilevAsse.Indice)
    End Sub
    '
    Public Sub DisegnaNumeriVertici(ByVal dis As ICadDisegno, ByVal ind0 As Integer, ByVal ind1 As Integer, ByVal infostra As Boolean, ByVal numver As Boolean, ByVal corver As Boolean)
        Dim altezzapt As Single
        If gp_hcoor_aut Then
            altezzapt = 3
        Else
            altezzapt = gp_hcoord * 10
        End If
        '
        ' TESTO
        '-----------------------------------
        Dim stist As CadStileTesto
        Dim sb As New StringBuilder
        '-----------------------------------
        For i As Integer = ind0 To ind1
            ' The style border takes the colour of the layer's terrain, except that gp_punret = 45
            ' forces black.
            Dim coloreStrato As Color = gp_colore(gp_terstr(i))
            If gp_punret(gp_terstr(i)) = 45 Then coloreStrato = Color.Black ' terreno puntinato : colore nero

            ' A new text style is added for every layer on each call and is then configured in
            ' place.
            stist = dis.Stili.AggiungiStileTesto(altezzapt, "Arial", True)
            stist.UsaBordo = True
            stist.UsaSfondo = True
            stist.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
            stist.RiempimentoSfondo.Colore = Color.WhiteSmoke
            stist.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
            stist.RiempimentoBordo.Colore = coloreStrato

            ' POLIGONO
            '-----------------------------------
            Dim pol As G2dPoligono = CreaPoligonoDelloStrato(i)
            ' The centroid of the polygon from CreaPoligonoDelloStrato anchors the centred info
            ' block.
            Dim bari As G2dPunto = pol.Baricentro
            ' COMPILA TESTO ********************
            If infostra Then

                sb.Clear()
                ' An empty name falls back to the 1-based index, so i = 0 becomes "Strato 1"; the
                ' terrain line below follows the same rule.
                If String.IsNullOrEmpty(gp_nomstr(i)) Then
                    sb.AppendFormat("Strato {0}", (i + 1))
                Else
                    sb.Append(gp_nomstr(i))
                End If
                sb.AppendLine()
                If String.IsNullOrEmpty(gp_nomter(gp_terstr(i))) Then
                    sb.AppendFormat("Terreno {0}", gp_terstr(i) + 1)
                Else
                    sb.Append(gp_nomter(gp_terstr(i)))
                End If
                sb.AppendLine()
                ' The polygon area is printed with one decimal and labelled as volume per metre,
                ' i.e. area times a unit depth.
                sb.AppendFormat("Volume: {0:N1} [mc/m]", pol.Area())
                dis.AggiungiTesto(bari, sb.ToString, 0.0, G2d.Allineamento.Centrato, "", Color.Black)
            End If

            ' Runs over gp_punstr(i) vertices; a layer with zero vertices gets no vertex labels.
            For j As Integer = 0 To gp_punstr(i) - 1
                ' disegna punto
                '--------------
                Dim pt As New G2dPunto(gp_xistra(j, i), gp_yistra(j, i))
                '
                ' scrive simbolo vertice
                '-------------------------------
                Dim ptPrec As G2dPunto = pt
                Dim ptBisett As G2dPunto

                ' Vertices are treated as a closed ring: vertex 0 takes the last vertex as its
                ' predecessor.
                If j <= 0 Then
                    ptPrec = New G2dPunto(gp_xistra(gp_punstr(i) - 1, i), gp_yistra(gp_punstr(i) - 1, i))
                Else
                    ptPrec = New G2dPunto(gp_xistra(j - 1, i), gp_yistra(j - 1, i))
                End If
                '
                Dim ptSucc As G2dPunto = pt
                ' The last vertex wraps to vertex 0 as its successor. With a single vertex, both
                ' neighbours equal the vertex itself.
                If j >= gp_punstr(i) - 1 Then
                    ptSucc = New G2dPunto(gp_xistra(0, i), gp_yistra(0, i))
                Else
                    ptSucc = New G2dPunto(gp_xistra(j + 1, i), gp_yistra(j + 1, i))
                End If
                '
                ptBisett = G2d.PuntoBisettrice(ptPrec, pt, ptSucc, 0.1, True)
                '
                ' COMPILA TESTO **************************************
                sb.Clear()
                '
                If numver Then sb.AppendFormat("(S{0};P{1})", i + 1, j + 1)
                ' Coordinates go on a second line only if the number was written, both with two
                ' decimals; with both flags off sb stays empty and nothing is drawn.
                If corver Then
                    If sb.Length > 0 Then sb.AppendLine()
                    sb.AppendFormat("({0:N2};{1:N2})", gp_xistra(j, i), gp_yistra(j, i))
                End If
                ' Alignment follows the quadrant of the bisector point relative to the vertex, so
                ' the text grows away from the polygon. For example, a point right of and above
                ' the vertex (both coordinates greater) picks SopraDestra. Ties fall into the Else
                ' branches.
                If sb.Length > 0 Then
                    If (pt.x < ptBisett.x) Then
                        If (pt.y < ptBisett.y) Then
                            dis.AggiungiTesto(ptBisett, sb.ToString, 0.0, G2d.Allineamento.SopraDestra, "", Color.Black)
                        Else
                            dis.AggiungiTesto(ptBisett, sb.ToString, 0.0, G2d.Allineamento.SottoDestra, "", Color.Black)
                        End If
                    Else
                        If (pt.y < ptBisett.y) Then
                            dis.AggiungiTesto(ptBisett, sb.ToString, 0.0, G2d.Allineamento.SopraSinistra, "", Color.Black)
                        Else
                            dis.AggiungiTesto(ptBisett, sb.ToString, 0.0, G2d.Allineamento.SottoSinistra, "", Color.Black)
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    '
    Public Sub DisegnaNumeroVerticiFalda(ByVal dis As ICadDisegno, ByVal infofal As Boolean, ByVal numver As Boolean, ByVal corver As Boolean)
        ' Without falda points there is no polygon or label to draw.
        If gp_npfalda <= 0 Then Exit Sub
        '
        Dim altezzapt As Single = gp_hcoord * 10
        If gp_hcoor_aut Then
            altezzapt = 3
        End If
        ' TESTO
        '-----------------------------------
        Dim stist As CadStileTesto
        stist = dis.Stili.AggiungiStileTesto(altezzapt, "Arial", True)
        stist.UsaBordo = True
        stist.UsaSfondo = True
        stist.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
        stist.RiempimentoSfondo.Colore = Color.WhiteSmoke
        stist.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
        ' This border colour matches the inner circle fill used by DisegnaVerticiFalda, tying
        ' labels to markers.
        stist.RiempimentoBordo.Colore = Color.FromArgb(255, 1, 53, 226)
        '
        Dim sb As New StringBuilder
        '
        ' POLIGONO
        '-----------------------------------
        Dim pol As G2dPoligono = CreaPoligonoDellaFalda()
        '
        ' COMPILA TESTO ********************
        Dim bari As G2dPunto = pol.Baricentro
        ' The info block holds only the word "Falda" and the polygon area, placed at the centroid.
        If infofal Then
            sb.Clear()
            sb.AppendFormat("Falda")
            sb.AppendLine()
            sb.AppendFormat("Volume: {0:N1} [mc/m]", pol.Area())
            dis.AggiungiTesto(bari, sb.ToString, 0.0, G2d.Allineamento.Centrato, "", Color.Black)
        End If
        '
        For j As Integer = 0 To gp_npfalda - 1
            ' disegna punto
            '--------------
            Dim pt As New G2dPunto(gp_xfalda(j), gp_yfalda(j))
            '
            ' scrive simbolo vertice
            '-------------------------------
            Dim ptPrec As G2dPunto = pt
            Dim ptBisett As G2dPunto

            ' Previous and next points wrap around the falda ring exactly as in
            ' DisegnaNumeriVertici; labels use FP plus the 1-based index.
            If j <= 0 Then
                ptPrec = New G2dPunto(gp_xfalda(gp_npfalda - 1), gp_yfalda(gp_npfalda - 1))
            Else
                ptPrec = New G2dPunto(gp_xfalda(j - 1), gp_yfalda(j - 1))
            End If
            '
            Dim ptSucc As G2dPunto = pt
            If j >= gp_npfalda - 1 Then
                ptSucc = New G2dPunto(gp_xfalda(0), gp_yfalda(0))
            Else
                ptSucc = New G2dPunto(gp_xfalda(j + 1), gp_yfalda(j + 1))
            End If
            '
            ptBisett = G2d.PuntoBisettrice(ptPrec, pt, ptSucc, 0.1, True)
            '
            ' COMPILA TESTO **************************************
            sb.Clear()
            '
            If numver Then sb.AppendFormat("(FP{0})", j + 1)
            If corver Then
                If sb.Length > 0 Then sb.AppendLine()
                sb.AppendFormat("({0:N2};{1:N2})", gp_xfalda(j), gp_yfalda(j))
            End If
            '
            If sb.Length > 0 Then
                If (pt.x < ptBisett.x) Then
                    If (pt.y < ptBisett.y) Then
                        dis.AggiungiTesto(ptBisett, sb.ToString, 0.0, G2d.Allineamento.SopraDestra, "", Color.Black)
                    Else
                        dis.AggiungiTesto(ptBisett, sb.ToString, 0.0, G2d.Allineamento.SottoDestra, "", Color.Black)
                    End If
                Else
                    If (pt.y < ptBisett.y) Then
                        dis.AggiungiTesto(ptBisett, sb.ToString, 0.0, G2d.Allineamento.SopraSinistra, "", Color.Black)
                    Else
                        dis.AggiungiTesto(ptBisett, sb.ToString, 0.0, G2d.Allineamento.SottoSinistra, "", Color.Black)
                    End If
                End If
            End If
        Next
    End Sub
    '
    Public Sub DisegnaVertici(ByVal dis As ICadDisegno, ByVal ind0 As Integer, ByVal ind1 As Integer)
        ' Draws two concentric circles at every vertex of layers ind0..ind1. In automatic mode the
        ' radius is largest extent / 70, capped at 0.17, then scaled by extent band. For extents
        ' of 150 × 80: 150/70 ≈ 2.14 is capped to 0.17, and the 100–200 band doubles it to 0.34.
        Dim imin As Double, imax As Double, jmin As Double, jmax As Double
        Dim raggio As Double
        Call CalcolaLimiti(imin, jmin, imax, jmax)
        '
        For i As Integer = ind0 To ind1
            For j As Integer = 0 To gp_punstr(i) - 1
                ' determina il raggio del vertice
                '--------------------------------
                raggio = Math.Max(jmax - jmin, imax - imin) / 70
                ' In manual mode the radius is half gp_hcoord, whatever the extents.
                If gp_hcoor_aut Then
                    If (raggio > 0.17) Then raggio = 0.17
                    If (Math.Max(imax - imin, jmax - jmin) > 200) Then
                        raggio *= 4
                    Else
                        If (Math.Max(imax - imin, jmax - jmin) <= 200 And Math.Max(imax - imin, jmax - jmin) > 100) Then
                            raggio *= 2
                        Else
                            ' Extents in the 20–100 band keep the capped radius unchanged; 20 or
                            ' less halves it.
                            If (Math.Max(imax - imin, jmax - jmin) <= 100 And Math.Max(imax - imin, jmax - jmin) > 20) Then
                                raggio = raggio
                            Else
                                If (Math.Max(imax - imin, jmax - jmin) <= 20) Then
                                    raggio /= 2
                                End If
                            End If
                        End If
                    End If
                Else
                    raggio = gp_hcoord / 2
                End If
                ' scrive simbolo vertice
                '-------------------------------
                Dim pt As New G2dPunto(gp_xistra(j, i), gp_yistra(j, i))
                '
                dis.AggiungiCerchio(pt, raggio * 1.4, "", Color.Black)
                ' The smaller circle (0.9×) uses the terrain colour and sits inside a black one
                ' (1.4×), e.g. radii 0.306 and 0.476 for raggio 0.34.
                dis.AggiungiCerchio(pt, raggio * 0.9, "", gp_colore(gp_terstr(i)))
            Next
        Next
    End Sub
    '
    Public Sub DisegnaVerticiFalda(ByVal dis As ICadDisegno, ByVal disver As Boolean)
        ' Radius is extent / 70 capped at 0.17 with no band scaling or gp_hcoord use. Circles are
        ' drawn only when disver is set.
        If gp_npfalda <= 0 Then Exit Sub
        Dim imin As Double, imax As Double, jmin As Double, jmax As Double
        Dim raggio As Double
        '
        Call CalcolaLimiti(imin, jmin, imax, jmax)
        '
        If disver Then
            For j As Integer = 0 To gp_npfalda - 1
                ' determina il raggio del vertice
                '--------------------------------
                raggio = Math.Max(imax - imin, jmax - jmin) / 70
                If (raggio > 0.17) Then raggio = 0.17
                ' scrive simbolo vertice
                '-------------------------------
                Dim pt As New G2dPunto(gp_xfalda(j), gp_yfalda(j))
                ' The outer black circle is 1.6× the radius and the inner coloured one is 1×,
                ' ringing each falda point.
                dis.AggiungiCerchio(pt, raggio * 1.6, "", Color.Black)
                dis.AggiungiCerchio(pt, raggio, "", Color.FromArgb(255, 1, 53, 226))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Draws the arrow into a block rather than a drawing. The tip is at (x0, y0), and the shaft
    ''' points back along a vector of length alt rotated by -ang. Every point is a fraction of alt,
    ''' so alt = 2 gives a shaft of 2, a head depth of 0.5 and a head half-width of 0.2.
    ''' </summary>
    Public Sub DisegnaFrecciaCarico(ByVal x0 As Double, ByVal y0 As Double, ByVal alt As Double, _
                                    ByVal ang As Double, ByVal ind As Integer, ByVal dis As ICadBlocco)
        '     P2                P0
        '       /\ R
        '      /  \Q            P4
        '     / P5 \____________/
        '    /__________________\
        '   P1        \S         P3
        '              \
        '                \ ang
        '                  \
        '                    \
        '----------------------+---------------------------> x
        ' P (x0,y0)
        ' DISEGNA LE FRECCE
        '-------------------------------
        With dis
            Dim p As New G2dPunto(x0, y0)
            Dim dv As New G2dVettore(alt, 0)
            dv.Ruota(-ang)
            ' pR is the tail end of the shaft. pS (0.2) sits nearer the tip than pQ/pP (0.25),
            ' which gives the head a notched back.
            Dim pR As New G2dPunto(p, dv, -1)
            Dim pS As New G2dPunto(p, dv, -0.2)
            Dim pQ As New G2dPunto(p, dv, -0.25)
            Dim pP As New G2dPunto(p, dv, -0.25)
            ' After the 90° turn, dv is perpendicular to the shaft, so pP and pQ move to opposite
            ' sides by 0.1·alt, forming the head's barbs.
            dv.Ruota90a()
            pP.Somma(dv, 0.1)
            pQ.Sottrai(dv, 0.1)
            .AggiungiSegmento(p, pR, "", gp_colcar(ind))
            '
            Dim pol As New G2dPoligono(4)
            pol.Vertice(0) = pQ
            pol.Vertice(1) = p
            pol.Vertice(2) = pP
            pol.Vertice(3) = pS
            .AggiungiPoligono(pol, "", gp_colcar(ind))
        End With
        '
    End Sub
    '
    Public Sub DisegnaMagliaCentri(ByVal dis As ICadDisegno, ByVal ok As Boolean)
        ' With ok set, clears and redraws the MagliaCentri layer and fills the centre arrays. A
        ' rotated rectangular grid is used unless gp_supcir is perduepunti; in that case centres
        ' lie on the perpendicular bisector of the two given points. With ok clear, the layer is
        ' only hidden and emptied.
        Dim raggio As Double
        Dim jmin As Double, jmax As Double, imin As Double, imax As Double
        Dim i As Integer, j As Integer
        Dim corr As Integer
        Dim raggi As Double, beta As Double
        Call CalcolaLimiti(imin, jmin, imax, jmax)
        ' The base marker size is largest extent / 100, capped at 0.05; an extent of 30 gives 0.3,
        ' which becomes 0.05.
        raggio = Math.Max(jmax - jmin, imax - imin) / 100
        If (raggio > 0.05) Then raggio = 0.05
        ' disegna la maglia
        '---------------------------------------
        If ok Then
            dis.Livelli.Attiva("MagliaCentri")
            dis.Livelli.StatoVisibile("MagliaCentri") = True
            dis.SvuotaLivelloAttivo()
            gp_supgen = True
            '
            Dim stilet As CadStileTratto
            ' Reuses the named line style if it exists, so repeated calls do not add duplicates.
            If dis.Stili.ContieneStileTratto("StTr_MagliaCentri") Then
                dis.Stili.AttivaStileTratto("StTr_MagliaCentri")
                stilet = dis.Stili.StileTrattoAttivo
            Else
                stilet = dis.Stili.AggiungiStileTratto("StTr_MagliaCentri", 0.08, True)
            End If
            dis.Stili.AttivaStileRetino(1)
            If gp_supcir <> SuperficiCircolari.perduepunti Then  ' superfici circolari
                ' Verifica numero di centri da disegnare
                '-----------------------------------------
                i = 0
                j = 0
                corr = -1
                ' Each node is the origin plus i·xpasso along the direction rotated gp_rotcent
                ' degrees and j·ypasso along its perpendicular. With rotcent 0, origin (10, 20),
                ' xpasso 1 and ypasso 0.5, node i = 2, j = 3 is (12, 21.5). Nodes are stored row
                ' by row, so corr = i·(ynum+1)+j.
                For i = 0 To gp_xnum
                    For j = 0 To gp_ynum
                        Dim pp As New G2dPunto( _
                            gp_xorigi + i * gp_xpasso * Math.Cos(gp_rotcent * Math.PI / 180) - j * gp_ypasso * Math.Sin(gp_rotcent * Math.PI / 180), _
                            gp_yorigi + i * gp_xpasso * Math.Sin(gp_rotcent * Math.PI / 180) + j * gp_ypasso * Math.Cos(gp_rotcent * Math.PI / 180))
                        ' corr stops at 2600, so at most 2601 centres (indices 0..2600) are
                        ' stored. The inner Exit For reports the cap when it truncates a row.
                        If corr >= 2600 Then
                            MessageBox.Show("Raggiunto il numero massimo di centri.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit For
                        End If
                        corr += 1
                        gp_xcentro(corr) = pp.x
                        gp_ycentro(corr) = pp.y
                    Next
                    If corr >= 2600 Then
                        ' A second message appears only when the cap was reached exactly on a
                        ' row's last node (inner loop completed, j > gp_ynum) and rows remain.
                        ' That avoids a duplicate of the inner message.
                        If j > gp_ynum And i < gp_xnum Then
                            MessageBox.Show("Raggiunto il numero massimo di centri.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Exit For
                    End If
                    '
                Next
                '
                ' disegna le linee "CADpad" della maglia
                '------------------------------------------
                For i = 0 To gp_xnum
                    Dim pp1 As New G2dPunto(gp_xorigi + i * gp_xpasso * Math.Cos(gp_rotcent * Math.PI / 180) - 0 * gp_ypasso * Math.Sin(gp_rotcent * Math.PI / 180), _
                        gp_yorigi + i * gp_xpasso * Math.Sin(gp_rotcent * Math.PI / 180) + 0 * gp_ypasso * Math.Cos(gp_rotcent * Math.PI / 180))

                    Dim pp2 As New G2dPunto(gp_xorigi + i * gp_xpasso * Math.Cos(gp_rotcent * Math.PI / 180) - gp_ynum * gp_ypasso * Math.Sin(gp_rotcent * Math.PI / 180), _
                        gp_yorigi + i * gp_xpasso * Math.Sin(gp_rotcent * Math.PI / 180) + gp_ynum * gp_ypasso * Math.Cos(gp_rotcent * Math.PI / 180))
                    dis.AggiungiSegmento(pp1, pp2, "MagliaCentri", Color.Black)
                Next
                For j = 0 To gp_ynum
                    Dim pp1 As New G2dPunto(gp_xorigi + 0 * gp_xpasso * Math.Cos(gp_rotcent * Math.PI / 180) - j * gp_ypasso * Math.Sin(gp_rotcent * Math.PI / 180), _
                            gp_yorigi + 0 * gp_xpasso * Math.Sin(gp_rotcent * Math.PI / 180) + j * gp_ypasso * Math.Cos(gp_rotcent * Math.PI / 180))

                    Dim pp2 As New G2dPunto(gp_xorigi + gp_xnum * gp_xpasso * Math.Cos(gp_rotcent * Math.PI / 180) - j * gp_ypasso * Math.Sin(gp_rotcent * Math.PI / 180), _
                    gp_yorigi + gp_xnum * gp_xpasso * Math.Sin(gp_rotcent * Math.PI / 180) + j * gp_ypasso * Math.Cos(gp_rotcent * Math.PI / 180))
                    dis.AggiungiSegmento(pp1, pp2, "MagliaCentri", Color.Black)
                Next
                ' disegna i centri
                '---------------------------
                For i = 0 To corr
                    dis.Stili.AttivaStileRetino(0)
                    Dim peg As New G2dPunto(gp_xcentro(i), gp_ycentro(i))
                    ' Only the first centre gets a coordinate label, scaled by 100 with no
                    ' decimals: (12.3, 20.1) prints as 1230 and 2010.
                    If i = 0 Then
                        Dim allinY As New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.Centro)
                        Dim allinX As New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centro)
                        ' Label height is 30× the marker base, so 1.5 when raggio is 0.05.
                        dis.Stili.AggiungiStileTesto(raggio * 30, "Arial", True)
                        ' If the grid origin lies within 10 units of the left extent, the text
                        ' starts at the point and extends right; otherwise it ends at the point.
                        If gp_xorigi - imin < 10 Then
                            dis.AggiungiTesto(peg, String.Format("({0:n0};{1:n0})", peg.x * 100, peg.y * 100), 0, allinX, "", Color.Black)
                        Else
                            dis.AggiungiTesto(peg, String.Format("({0:n0};{1:n0})", peg.x * 100, peg.y * 100), 0, allinY, "", Color.Black)
                        End If


                        ' The first centre uses larger band multipliers (0.5/2/4/6/8) than the
                        ' others (0.4/1.18/3.8/5.8), so it stands out. Both keep 0.7 for extents
                        ' of 10 or less.
                        If Math.Max(imax - imin, jmax - jmin) <= 10 Then
                            dis.AggiungiCerchio(peg, (0.7) * raggio, "MagliaCentri", Color.Black)
                        ElseIf Math.Max(imax - imin, jmax - jmin) > 10 And Math.Max(imax - imin, jmax - jmin) <= 20 Then
                            dis.AggiungiCerchio(peg, (0.5 * raggio), "MagliaCentri", Color.Black)
                        ElseIf Math.Max(imax - imin, jmax - jmin) > 20 And Math.Max(imax - imin, jmax - jmin) <= 100 Then
                            dis.AggiungiCerchio(peg, (2 * raggio), "MagliaCentri", Color.Black)
                        ElseIf Math.Max(imax - imin, jmax - jmin) > 100 And Math.Max(imax - imin, jmax - jmin) <= 250 Then
                            dis.AggiungiCerchio(peg, (4 * raggio), "MagliaCentri", Color.Black)
                        ElseIf Math.Max(imax - imin, jmax - jmin) > 250 And Math.Max(imax - imin, jmax - jmin) <= 400 Then
                            dis.AggiungiCerchio(peg, (6 * raggio), "MagliaCentri", Color.Black)
                        ElseIf Math.Max(imax - imin, jmax - jmin) > 400 Then
                            dis.AggiungiCerchio(peg, (8 * raggio), "MagliaCentri", Color.Black)
                        End If
                    Else
                        If Math.Max(imax - imin, jmax - jmin) <= 10 Then
                            dis.AggiungiCerchio(peg, (0.7) * raggio, "MagliaCentri", Color.Black)
                        ElseIf Math.Max(imax - imin, jmax - jmin) > 10 And Math.Max(imax - imin, jmax - jmin) <= 20 Then
                            dis.AggiungiCerchio(peg, (0.4 * raggio), "MagliaCentri", Color.Black)
                        ElseIf Math.Max(imax - imin, jmax - jmin) > 20 And Math.Max(imax - imin, jmax - jmin) <= 100 Then
                            dis.AggiungiCerchio(peg, (1.18 * raggio), "MagliaCentri", Color.Black)
                        ElseIf Math.Max(imax - imin, jmax - jmin) > 100 And Math.Max(imax - imin, jmax - jmin) <= 250 Then
                            dis.AggiungiCerchio(peg, (3.8 * raggio), "MagliaCentri", Color.Black)
                        ElseIf Math.Max(imax - imin, jmax - jmin) > 250 Then
                            dis.AggiungiCerchio(peg, (5.8 * raggio), "MagliaCentri", Color.Black)
                        End If

                    End If

                Next

                '
                gp_ncentri = corr + 1
                If gp_supcir = SuperficiCircolari.tgsegmento Then  ' superfici circolari con raggio variabile tangente ad un segmento
                End If
                ' allo stato attuale non gestiamo le superfici con raggio variabile 
                ' tangente a due segmenti.
                ' perche' per i vincoli esistenti questa possibilita' e' assolutamente
                ' condizionata a una particolare coppia di segmenti infatti dopo vincolare due segmenti
                ' ci vuole tempo, cosi' se dovessimo gestire i vincoli in questo modo andremmo 
                ' aparecchio. infatti dovremmo intercettare due segmenti per volta e determinare sia le
                ' loro intersezioni che le loro direzioni. allucinante, e senza vantaggi veri. 
                ' forse l'unico vincolo che servirebbe a coprire una gamma lievemente piu' ampia di casi
                ' e' quella di imporre il raggio di partenza (e quindi i centri sono posti lungo una
                ' parallela al segmento). come in ABACO
                '
                ' quindi, per la prossima maglia
                ' (ancora piu' intelligente) le superfici con raggio incrementali potranno essere definite
                ' con le tre opzioni :: classica, tangente a un segmento, e tangente a due punti
            Else ' superfici circolari secanti segmento
                ' Every centre lies on the perpendicular bisector of the two points, so each
                ' circle passes through both. The offset from the midpoint is
                ' raggi·sin(acos(dist/raggi)) = sqrt(raggi² − dist²). For points (0,0) and (8,0)
                ' with radius 5: dist 4, offset 3.
                Dim pp1 As New G2dPunto(gp_x1punt, gp_y1punt)
                Dim pp2 As New G2dPunto(gp_x2punt, gp_y2punt)
                Dim pm As G2dPunto
                Dim vl As G2dVettore
                Dim dist As Double
                Dim pcen As G2dPunto
                pm = G2d.PuntoMedio(pp1, pp2, 0.5)
                vl = New G2dVettore(pp1, pp2)
                dis.Stili.AttivaStileRetino(0)
                vl.Ruota90a()

                ' With viaggio there is a single centre; otherwise there are gp_ragninc+1 centres,
                ' capped at 2601 like the grid.
                If gp_tiprag = RaggioRotondo.viaggio Then
                    corr = 0
                Else
                    corr = gp_ragninc
                End If

                gp_ncentri = corr + 1
                If gp_ncentri >= 2601 Then
                    MessageBox.Show("Raggiunto il numero massimo di centri.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    gp_ncentri = 2601
                End If
                dist = Math.Sqrt(G2d.DistanzaPuntoPunto2(pp1, pp2)) / 2
                For i = 0 To gp_ncentri - 1
                    ' Radii grow linearly: gp_raggio 10 with gp_raginc 2 gives 10, 12, 14.
                    ' Math.Acos returns NaN when dist/raggi exceeds 1, and that NaN flows into the
                    ' stored centre.
                    raggi = gp_raggio + gp_raginc * i
                    beta = Math.Acos(dist / raggi)
                    vl.Modulo = raggi * Math.Sin(beta)
                    pcen = pm
                    pcen.Somma(vl)
                    gp_xcentro(i) = pcen.x
                    gp_ycentro(i) = pcen.y
                    If Math.Max(imax - imin, jmax - jmin) <= 20 Then
                        dis.AggiungiCerchio(pcen, (0.6 * raggio), "", Color.Black)
                    ElseIf Math.Max(imax - imin, jmax - jmin) > 20 And Math.Max(imax - imin, jmax - jmin) <= 100 Then
                        dis.AggiungiCerchio(pcen, (1.3 * raggio), "", Color.Black)
                    ElseIf Math.Max(imax - imin, jmax - jmin) > 100 And Math.Max(imax - imin, jmax - jmin) <= 250 Then
                        dis.AggiungiCerchio(pcen, (3.8 * raggio), "", Color.Black)
                    ElseIf Math.Max(imax - imin, jmax - jmin) > 250 Then
                        dis.AggiungiCerchio(pcen, (5.8 * raggio), "", Color.Black)
                    End If
                    ' The radius is stored per centre in gp_ragsup(0, i), alongside the centre
                    ' coordinates.
                    gp_ragsup(0, i) = raggi
                Next
                ' The first centre is labelled, and a segment to the last centre shows the line
                ' along which centres move as the radius grows.
                Dim peg As New G2dPunto(gp_xcentro(0), gp_ycentro(0))
                Dim allinY As New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.Centro)
                dis.AggiungiTesto(peg, String.Format("({0:n0};{1:n0})", peg.x * 100, peg.y * 100), 0, allinY, "", Color.Black)
                If gp_ncentri > 0 Then
                    Dim peg2 As New G2dPunto(gp_xcentro(gp_ncentri - 1), gp_ycentro(gp_ncentri - 1))
                    dis.AggiungiSegmento(peg, peg2, "", Color.Black)
                End If
            End If
        Else  ' disegnaggio o meno il livello maglia di centri
            ' With ok clear, the layer is hidden and emptied but the centre arrays keep their
            ' previous contents.
            dis.Livelli.Attiva("MagliaCentri")
            dis.Livelli.StatoVisibile("MagliaCentri") = False
            dis.SvuotaLivelloAttivo()
        End If
        '
    End Sub
    ''' <summary>
    ''' Hides FS and empties the listed result layers. It then makes Superfici visible and draws,
    ''' for centre icen, one three-point arc per surface through its min, mid and max points.
    ''' Superfici itself is activated but not emptied here, so arcs add to what it holds.
    ''' </summary>
    Public Sub DisegnaCerchi(ByVal dis As ICadDisegno, ByVal icen As Integer)
        Dim i As Integer
        dis.Livelli.Attiva("FS")
        dis.Livelli.StatoVisibile("FS") = False


        dis.Livelli.Attiva("Strisce")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.Attiva("Arco")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.Attiva("Raggi")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.Attiva("StrisciaEvidenziata")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.Attiva("Centro")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.Attiva("SuperficiFS")
        dis.SvuotaLivelloAttivo()

        dis.Livelli.Attiva("ScalaColori")
        dis.SvuotaLivelloAttivo()

        dis.Livelli.Attiva("Superfici")
        dis.Livelli.StatoVisibile("Superfici") = True
        dis.Stili.AttivaStileTratto(1)

        Dim peg1 As New G2dPunto
        Dim peg2 As New G2dPunto
        Dim peg3 As New G2dPunto
        Dim stilet As CadStileTratto
        ' If StTr_Cerchi already exists it is reused as is, so a changed gp_spe_superfi does not
        ' alter its width.
        If dis.Stili.ContieneStileTratto("StTr_Cerchi") Then
            dis.Stili.AttivaStileTratto("StTr_Cerchi")
            stilet = dis.Stili.StileTrattoAttivo
        Else
            stilet = dis.Stili.AggiungiStileTratto("StTr_Cerchi", gp_spe_superfi, True)
        End If

        ' Runs gp_numsup(icen) times; zero surfaces leaves only the cleared layers.
        For i = 0 To gp_numsup(icen) - 1
            peg1.x = gp_xpmin(i, icen)
            peg1.y = gp_ypmin(i, icen)
            peg2.x = gp_xpmed(i, icen)
            peg2.y = gp_ypmed(i, icen)
            peg3.x = gp_xpmax(i, icen)
            peg3.y = gp_ypmax(i, icen)
            dis.AggiungiArco(peg1, peg2, peg3, "", gp_col_superfi)
        Next

    End Sub
End Module

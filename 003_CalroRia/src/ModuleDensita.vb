Module ModuleDensita

    ''' <summary>
    ''' Weight of pole ind with respect to the direction (dip_s, dipdir_s), in degrees: 1 /
    ''' |cos| of the angle between that direction and the pole of the plane, with plunge
    ''' 90 - g_dip(ind) and trend g_dipdir(ind) + 180.
    ''' </summary>
    Public Function PesoPolo(ByVal dip_s As Double, ByVal dipdir_s As Double, ByVal ind As Integer) As Double
        ' When s_usapeso is False every pole weighs 1, so the grid becomes a plain count.
        If s_usapeso Then

            Dim coseno As Double

            'metto in radianti per il calcolo
            Dim MedioDip As Double = (90 - g_dip(ind)) * Math.PI / 180
            Dim MedioAzimut As Double = (g_dipdir(ind) + 180) * Math.PI / 180   ' perchè i poli sono opposti alla media della giacitura jointset

            dip_s = dip_s * Math.PI / 180
            dipdir_s = dipdir_s * Math.PI / 180

            '----    calcolo il cos dell'angolo compreso tra giacitura jointset e giacitura piano analizzato
            coseno = Math.Cos(MedioAzimut - dipdir_s) * Math.Cos(MedioDip) * Math.Cos(dip_s) + Math.Sin(MedioDip) * Math.Sin(dip_s)
            ' Abs makes the sign of the direction irrelevant, so the weight is never below 1.
            ' For example, cos 0.5 (60°) gives weight 2. Cos exactly 0 gives +Infinity through
            ' Double division, not an exception.
            coseno = Math.Abs(coseno)
            Return 1 / coseno
        Else
            Return 1.0
        End If

    End Function

    ''' <summary>
    ''' Sums the weights of all poles against the same line. It returns g_numgia when weighting
    ''' is off and 0 with no poles. In that case CalcolaGrigliaPesi01 never divides, because its
    ''' pole loop is empty.
    ''' </summary>
    Public Function PesoTotalePoli(ByVal dip_s As Double, ByVal dipdir_s As Double) As Double
        PesoTotalePoli = 0
        For i = 0 To g_numgia - 1
            PesoTotalePoli = PesoTotalePoli + PesoPolo(dip_s, dipdir_s, i)
        Next i
    End Function

    ''' <summary>
    ''' Fills the 81×81 nodes of s_gden01 and sets s_nomega01, s_gden01_max and s_gden01_min.
    ''' These must be computed before DisegnaReticolo and both legends, which read them. Every
    ''' contribution is positive, so s_gden01_min stays 0. With no poles the grid stays all 0
    ''' and max = min = 0.
    ''' </summary>
    Public Sub CalcolaGrigliaPesi01(ByVal dip_s As Double, ByVal dipdir_s As Double, ByVal aper As Double)

        Dim i1, i2, ng As Integer

        s_gden01_max = 0 'servono per vedere quale minimo e quale max della concentrazione dei poli
        s_gden01_min = 0
        'per ogni i1,i2, griglia 81x81
        '                        s_gden01(i1, i2)   contiene la densità in ogni quadretto,(calcolato con uno dei due metodi)
        s_nomega01 = PesoTotalePoli(dip_s, dipdir_s)

        For i1 = 0 To 80 'griglia 81 * 81
            For i2 = 0 To 80
                s_gden01(i1, i2) = 0  'parto dalla densita' a 0 e sommo i pesi
                For ng = 0 To g_numgia - 1

                    If PoloInCerchio01(ng, i1, i2, aper) Then
                        'perchè *g_numgia / total ! riporto alla stessa scala ? io mi aspetterei che si dividesse per la somma totale dei pesi.
                        s_gden01(i1, i2) = s_gden01(i1, i2) + PesoPolo(dip_s, dipdir_s, ng) * g_numgia / s_nomega01
                    End If
                    'cerco i min e max della s_gden01(i1,i2)
                    If s_gden01_max < s_gden01(i1, i2) Then s_gden01_max = s_gden01(i1, i2) ' cerco il max della s_gden01(i1,i2)
                    If s_gden01_min > s_gden01(i1, i2) Then s_gden01_min = s_gden01(i1, i2)
                Next ng
            Next i2
        Next i1
    End Sub


    ''' <summary>
    ''' Returns True when pole ind lies within radq of node i1, i2, or within radq of that
    ''' node's mirror for nodes near the rim.
    ''' </summary>
    Private Function PoloInCerchio01(ByVal ind As Integer, ByVal i1 As Integer, ByVal i2 As Integer, ByVal aper As Double) As Boolean
        ' controlla se il polo ind cade nella i1-i2 esima area circolare della griglia 81 x 81 con superficie 0.1 0.5 1 10%   SCHMIDT

        Dim lato_gri As Double = 100 ' devo metterlo a 100 perchè uso direttamente il diametro come unita' di misura per decidere se è nel cerchio
        Dim dist As Double
        Dim distO As Double
        ' The stereonet is a circle of radius 50 on the 100-unit grid, so the counting circle
        ' covers (radq/50)² = 1/aper² of the net. For example, aper 10 gives radq 5 and 1%;
        ' aper √20 ≈ 4.472 gives radq ≈ 11.18 and 5%; aper √10 gives 10%, √200 gives 0.5% and
        ' √1000 gives 0.1%.
        Dim radq As Double = lato_gri / (2 * aper)
        Dim xc As Double ' punto medio del quadretto i1,i2
        Dim yc As Double
        Dim xp As Double ' punto cartesiano del polo ind=i
        Dim yp As Double
        ' restituisce la coppia xp, yp che sono le coordinate del polo i
        CoordinateCartesianePolo(ind, lato_gri, xp, yp)
        ' restituisce la coppia xc, yc che sono le coordinate medie del quadrettio i1,i2
        CoordinateCartesianeGriglia01(i1, i2, lato_gri, xc, yc)

        ' ora controllo se il polo in questione cade nel cerchietto superficiale del reticolo i2, i1

        dist = Math.Sqrt((xp - xc) ^ 2 + (yp - yc) ^ 2)
        If dist <= radq Then
            Return True  'esce vero nella funzione PoloInCerchio01() se il polo cade entro al distanza  radq (piccolo cerchio SCHMIDT ) dal punto medio dell'i1-i2 esimo quadretto
        Else
            ' se invece la distanza tra Polo e punto nel reticolo è maggiore di radq ma abbiamo vicino al bordo del reticolo e quindi la scelta dei poli vuole 
            ' prendere in considerazione  anche quelli oltre il bordo del reticolo perchè piu' vicini del raggio radq alla cella:
            distO = Math.Sqrt(xc ^ 2 + yc ^ 2)  'distanzacella dall'origine O
            ' For a node within radq of the rim, the mirrored point lies at distance 100 -
            ' distO on the opposite side of O. A node at distO 48 is therefore also tested
            ' against a point at 52 in the opposite direction, so poles just inside the
            ' opposite rim can enter its count. Nodes outside the circle (distO > 50) also
            ' pass here, and their mirror falls inside.
            If distO > lato_gri / 2 - radq Then 'è il punto i2, i1 della griglia e' vicino (più di un raggio radq) al bordo del reticolo, quindi valuta se è vero che è più vicino il polo analizzato che è fuori dal bordo del reticolo
                ' faccio la riflessione rispetto a O del punto nel reticolo sull'infinito fuori dal bordo
                xc = -xc * (lato_gri / 2 + (lato_gri / 2 - distO)) / distO
                yc = -yc * (lato_gri / 2 + (lato_gri / 2 - distO)) / distO
                ' distanza tra questo punto riflesso sull'infinito fuori dal bordo e il polo analizzato, e confronto con il raggio del cerchietto
                dist = Math.Sqrt((xp - xc) ^ 2 + (yp - yc) ^ 2)
                'e' apparso piu' vicino degli altri punti ravvicinati e quindi rientra come polo da valutare
                If dist <= radq Then Return True 'polo da valutare e' il riflesso sull'infinito fuori dal bordo dell'1-2 punto più vicino al polo analizzato
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when node i1, i2 lies on or inside the circle of radius 50.
    ''' </summary>
    Private Function PuntoInternoGriglia01(ByVal i1 As Integer, ByVal i2 As Integer) As Boolean
        Dim dist As Double
        Dim distC As Double
        Dim xc, yc As Double

        CoordinateCartesianeGriglia01(i1, i2, 100, xc, yc)
        dist = Math.Sqrt(xc ^ 2 + yc ^ 2)
        distC = 50
        If dist <= distC Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Node spacing is lato_gri / 80, which is 1.25 for 100. For example, i1 0 gives -50, 40
    ''' gives 0 and 80 gives 50.
    ''' </summary>
    Private Sub CoordinateCartesianeGriglia01(ByVal i1 As Integer, ByVal i2 As Integer, ByVal lato_gri As Double, ByRef x_gri As Double, ByRef y_gri As Double)
        ' determina le coordinate cartesiane del quadrettino i1-i2esimo della griglia
        x_gri = -lato_gri / 2 + i1 * lato_gri / 80  ' /80 come num quadratini verticali
        y_gri = -lato_gri / 2 + i2 * lato_gri / 80

    End Sub

    Private Sub CoordinateCartesianePolo(ByVal ind As Integer, ByVal lato_gri As Double, ByRef x_polo As Double, ByRef y_polo As Double)
        ' ritorna le coordinate cartesiana x_polo e y_polo del polo in questione (ind)
        Dim coseno As Double
        Dim seno As Double
        coseno = Math.Cos(g_dipdir(ind) * Math.PI / 180)
        seno = Math.Sin(g_dipdir(ind) * Math.PI / 180)
        ' sin(π+a) equals sin(-π+a), so every branch gives the same point: radius dip/180 *
        ' lato_gri, in the direction dipdir + 180°. Dip 0 lands at the centre and dip 90 on
        ' the rim at 50. For example, dip 30, dipdir 90, lato 100 gives x ≈ -16.67, y ≈ 0.
        ' Only a NaN angle fails all four tests and falls to the centre.
        If seno >= 0 And coseno >= 0 Then
            x_polo = lato_gri * g_dip(ind) / 180 * Math.Sin(Math.PI + (g_dipdir(ind) * Math.PI / 180))
            y_polo = lato_gri * g_dip(ind) / 180 * Math.Cos(Math.PI + (g_dipdir(ind) * Math.PI / 180))
        ElseIf seno >= 0 And coseno <= 0 Then
            x_polo = lato_gri * g_dip(ind) / 180 * Math.Sin(Math.PI + (g_dipdir(ind) * Math.PI / 180))
            y_polo = lato_gri * g_dip(ind) / 180 * Math.Cos(Math.PI + (g_dipdir(ind) * Math.PI / 180))
        ElseIf seno <= 0 And coseno <= 0 Then
            x_polo = lato_gri * g_dip(ind) / 180 * Math.Sin(-Math.PI + (g_dipdir(ind) * Math.PI / 180))
            y_polo = lato_gri * g_dip(ind) / 180 * Math.Cos(-Math.PI + (g_dipdir(ind) * Math.PI / 180))
        ElseIf seno <= 0 And coseno >= 0 Then
            x_polo = lato_gri * g_dip(ind) / 180 * Math.Sin(-Math.PI + (g_dipdir(ind) * Math.PI / 180))
            y_polo = lato_gri * g_dip(ind) / 180 * Math.Cos(-Math.PI + (g_dipdir(ind) * Math.PI / 180))
        Else
            x_polo = 0
            y_polo = 0
        End If

    End Sub


    ''' <summary>
    ''' Draws the density contours inside the square xq, yq, lq, with the circle inscribed in
    ''' it.
    ''' </summary>
    Public Sub DisegnaReticolo(ByVal g As Graphics, ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer)
        ' disegna il reticolo
        If s_gden01_min = s_gden01_max Then Exit Sub ' c'è solo un polo e non ci sono regioni di diverso valore di densita'

        Dim i1, i2, ico As Integer
        Dim isol As Double

        Dim totPath As New Drawing2D.GraphicsPath
        totPath.AddEllipse(xq + 1, yq + 1, lq - 2, lq - 2)
        Dim totReg As New Region(totPath)

        ' Clips to the circle, inset by 1 px, so cells crossing the rim do not spill outside.
        ' Any clip set by the caller is replaced, and ResetClip later leaves no clip.
        g.Clip = totReg

        ' Cells stop at 79 because DisegnaQuadretto reads corners i1 + 1 and i2 + 1, and nodes
        ' run from 0 to 80.
        For i1 = 0 To 79
            For i2 = 0 To 79
                ' Levels are drawn from low to high, with isol = ico * (max - min) / 10,
                ' running from 0 to 0.9 of the range, so higher levels paint over lower ones.
                ' Level 0 is reached by every corner, so every cell touching the circle first
                ' gets the lowest colour. The level has no min offset and relies on
                ' s_gden01_min being 0, as CalcolaGrigliaPesi01 leaves it.
                For ico = 0 To 9

                    isol = (ico + 0) * (s_gden01_max - s_gden01_min) / 10.0

                    DisegnaQuadretto(g, xq, yq, lq, i1, i2, isol)

                Next ico
            Next i2
        Next i1

        g.ResetClip()
        totReg.Dispose()
        totPath.Dispose()

        Dim x1, x2, y1, y2 As Integer

        For i2 = 0 To 80
            x1 = xq
            x2 = xq + lq

            y1 = yq + CInt(i2 * (lq / 80.0))
            y2 = y1

        Next i2

        For i1 = 0 To 80
            x1 = xq + CInt(i1 * (lq / 80.0))
            x2 = x1

            y1 = yq
            y2 = yq + lq
        Next i1

    End Sub


    Private Sub DisegnaQuadretto(ByVal g As Graphics, ByVal xq As Integer, ByVal yq As Integer, ByVal lq As Integer, ByVal i1 As Integer, ByVal i2 As Integer, ByVal isol As Double)

        Dim p(3) As PointF
        Dim i As Integer
        Dim dist(3) As Double
        Dim valori(3) As Double

        p(0).X = xq + CSng(i1 * (lq / 80.0))
        ' Screen y is measured up from the bottom, so i2 0 is the lowest row, matching
        ' CoordinateCartesianeGriglia01 where y grows with i2. The corners p0..p3 go
        ' bottom-left, bottom-right, top-right, top-left, counter-clockwise on screen.
        p(0).Y = yq + lq - CSng(i2 * (lq / 80.0))

        p(1).X = xq + CSng((i1 + 1) * (lq / 80.0))
        p(1).Y = yq + lq - CSng(i2 * (lq / 80.0))

        p(2).X = xq + CSng((i1 + 1) * (lq / 80.0))
        p(2).Y = yq + lq - CSng((i2 + 1) * (lq / 80.0))

        p(3).X = xq + CSng(i1 * (lq / 80.0))
        p(3).Y = yq + lq - CSng((i2 + 1) * (lq / 80.0))
        ' valori di s_gden01(i1,i2) corrispondenti ai 4 angoli del quadretto
        valori(0) = s_gden01(i1, i2)
        valori(1) = s_gden01(i1 + 1, i2)
        valori(2) = s_gden01(i1 + 1, i2 + 1)
        valori(3) = s_gden01(i1, i2 + 1)

        For i = 0 To 3

            dist(i) = Math.Sqrt((p(i).X - (xq + lq / 2.0F)) * (p(i).X - (xq + lq / 2.0F)) + (p(i).Y - (yq + lq / 2.0F)) * (p(i).Y - (yq + lq / 2.0F)))

        Next i
        ' A cell is skipped only when all four corners are outside the circle. Cells partly
        ' inside are drawn and then cut by the clip.
        If dist(0) > lq / 2.0F And dist(1) > lq / 2.0F And dist(2) > lq / 2.0F And dist(3) > lq / 2.0F Then
            ' i punti del quadretto sono fuori dal cerchio che contiene il disegno
            Exit Sub

        End If


        ' There are three cases: the whole cell is below the level and is skipped, the whole
        ' cell is at or above it and is filled, or the level crosses the cell.
        If isol > valori(0) And isol > valori(1) And isol > valori(2) And isol > valori(3) Then
            ' il punto è piu' piccolo di tutti gli angoli: esci
            Exit Sub
        ElseIf isol <= valori(0) And isol <= valori(1) And isol <= valori(2) And isol <= valori(3) Then
            ' il punto è contenuto nel quadretto completamente : 
            Dim s As New SolidBrush(ColoreScala(s_gden01_max, s_gden01_min, isol))
            g.FillPolygon(s, p)
            s.Dispose()

        Else      ' due possibilita :isol <= valori(0) ma isol > valori(1) oppure isol > valori(0) mai isol <= valori(1)
            ' ora considera tre vertici alla volta in senso antiorario : 
            Dim nx, ny, nz, nw As Integer
            Dim puntomedio As PointF
            Dim trov As Boolean
            Dim esop As PointF

            ' Each rotation takes corner nx as the start and looks for where the level crosses
            ' edge nx→ny. The branches below then look for the exit on ny→nz, at nz, on nz→nw,
            ' at nw or on nw→nx. The polygon runs from the entry through the corners on the ny
            ' side to the exit, and a black line joins entry and exit.
            For i = 0 To 3
                nx = i
                ny = (i + 1) Mod 4
                nz = (i + 2) Mod 4
                nw = (i + 3) Mod 4

                trov = False

                ' A corner lying exactly on the level counts as an entry only when the
                ' previous corner nw is not also on it.
                If valori(nx) = isol And valori(nw) <> isol Then
                    puntomedio = p(nx)
                    trov = True

                ElseIf (valori(nx) < isol And isol < valori(ny)) Or (valori(nx) > isol And isol > valori(ny)) Then

                    ' The strict inequalities guarantee valori(nx) <> valori(ny), so
                    ' PuntoMedioQuadretto never divides by zero here.
                    puntomedio = PuntoMedioQuadretto(p(nx), p(ny), valori(nx), valori(ny), isol)

                    trov = True

                End If
                If trov Then
                    ' c'è un punto medio : disegna :


                    If valori(nx) = isol And valori(nx) = valori(nz) And valori(ny) >= valori(nx) And valori(nw) <> valori(nx) Then
                        '   A------B
                        '   |=======_______
                        '   |=======|   |
                        '   D=------C------E 
                        '------ due punti vicini da evidenziare 

                        puntomedio = p(nx)
                        esop = p(nz)   'esop = estremo opposto

                        Dim tp(2) As PointF
                        tp(0) = puntomedio
                        tp(1) = p(ny)
                        tp(2) = esop

                        Dim s As New SolidBrush(ColoreScala(s_gden01_max, s_gden01_min, isol))
                        g.FillPolygon(s, tp)
                        s.Dispose()

                        ' ora disegna la linea su ACE
                        Dim penna As New Pen(Color.Black)

                        g.DrawLine(penna, puntomedio, esop)
                        penna.Dispose()

                    ElseIf (valori(nx) = isol) And (valori(nx) = valori(ny)) And (valori(nz) <> valori(ny)) Then


                        Dim penna As New Pen(Color.Black)   '  -----------  questa condizione l'ho aggiunta io (ma serve ? ) ----------

                        g.DrawLine(penna, p(nx), p(ny))

                        penna.Dispose()          '  -----------


                    ElseIf ((valori(ny) < isol) And (isol < valori(nz))) Or ((valori(ny) > isol) And (isol > valori(nz))) Then
                        '   A------B
                        '   |      |
                        '   |      |
                        '   |======/
                        '   |=====/
                        '   |====/D
                        '   |===/
                        '   |==/
                        '   |=/
                        '   |/
                        '   C

                        '   ---> disegna un triangolo o un trapezio

                        esop = PuntoMedioQuadretto(p(ny), p(nz), valori(ny), valori(nz), isol)

                        Dim s As SolidBrush
                        Dim penna As Pen


                        ' Filling only when valori(ny) > isol keeps the colour on the side
                        ' above the level.
                        If valori(ny) > isol Then   '  <<<-----------   io ho aggiunto questa condizione ! ------------
                            Dim tp(2) As PointF
                            tp(0) = puntomedio
                            tp(1) = p(ny)
                            tp(2) = esop

                            s = New SolidBrush(ColoreScala(s_gden01_max, s_gden01_min, isol))

                            g.FillPolygon(s, tp)
                            s.Dispose()

                            penna = New Pen(Color.Black)
                            g.DrawLine(penna, puntomedio, esop)
                            penna.Dispose()


                        End If


                    ElseIf (isol = valori(nz)) And (isol <> valori(nw)) Then
                        '   A------B
                        '   |      |
                        '   |      |
                        '   |======D
                        '   |======|
                        '   |=====E=|
                        '   |====/  |
                        '   |===/   |
                        '   |==/    |
                        '   |=/     |
                        '   |/      C

                        '   ---> disegna un triangolo
                        esop = p(nz)  ' esop = estremo opposto
                        If valori(ny) > isol Then   ' io ho aggiunto questa condizione ! >>>>>>

                            Dim tp(2) As PointF
                            tp(0) = puntomedio
                            tp(1) = p(ny)
                            tp(2) = esop

                            Dim penna As Pen
                            Dim s As New SolidBrush(ColoreScala(s_gden01_max, s_gden01_min, isol))
                            g.FillPolygon(s, tp)
                            s.Dispose()

                            penna = New Pen(Color.Black)
                            g.DrawLine(penna, puntomedio, esop)
                            penna.Dispose()
                        End If


                    ElseIf ((valori(nz) < isol) And (isol < valori(nw))) Or ((valori(nz) > isol) And (isol > valori(nw))) Then
                        '   A------B
                        '   |      |
                        '   |      |
                        '   |======D
                        '   |======|         
                        '   |======E======|
                        '   |=====/       |
                        '   |====/        |
                        '   |===/         |
                        '   |==/          |
                        '   |=F            |
                        '   C

                        '   ---> disegna un trapezio
                        esop = PuntoMedioQuadretto(p(nz), p(nw), valori(nz), valori(nw), isol)
                        If valori(ny) > isol Then   ' io ho aggiunto questa condizione ! >>>>>>

                            Dim tp(3) As PointF
                            tp(0) = puntomedio
                            tp(1) = p(ny)
                            tp(2) = p(nz)
                            tp(3) = esop
                            Dim penna As Pen
                            Dim s As New SolidBrush(ColoreScala(s_gden01_max, s_gden01_min, isol))
                            g.FillPolygon(s, tp)

                            s.Dispose()

                            penna = New Pen(Color.Black)

                            g.DrawLine(penna, puntomedio, esop)

                            penna.Dispose()
                        End If


                    ElseIf (isol = valori(nw)) And (isol <> valori(nx)) Then

                        esop = p(nw)

                        If valori(ny) > isol Then   ' io ho aggiunto questa condizione ! >>>>>>

                            Dim tp(3) As PointF
                            tp(0) = puntomedio
                            tp(1) = p(ny)
                            tp(2) = p(nz)
                            tp(3) = esop

                            Dim penna As Pen
                            Dim s As New SolidBrush(ColoreScala(s_gden01_max, s_gden01_min, isol))
                            g.FillPolygon(s, tp)

                            s.Dispose()

                            penna = New Pen(Color.Black)

                            g.DrawLine(penna, puntomedio, esop)

                            penna.Dispose()
                        End If
                    ElseIf ((valori(nw) < isol) And (isol < valori(nx))) Or ((valori(nw) > isol) And (isol > valori(nx))) Then
                        ' punto medio A'   sul lato DA (ci deve essere o prima o dopo
                        '   A'------B
                        '   |      |
                        '   |      |
                        '   |======D''
                        '   |======|         
                        '   |======E======|
                        '   |=====/       |
                        '   |====/        |
                        '   |===/         |
                        '   |==/          |
                        '   D'-F            |
                        '   C

                        '   ---> disegna un rombo
                        esop = PuntoMedioQuadretto(p(nw), p(nx), valori(nw), valori(nx), isol)
                        If valori(ny) > isol Then   ' io ho aggiunto questa condizione ! >>>>>>

                            Dim tp(4) As PointF
                            tp(0) = puntomedio
                            tp(1) = p(ny)
                            tp(2) = p(nz)
                            tp(3) = p(nw)
                            tp(4) = esop

                            Dim s As New SolidBrush(ColoreScala(s_gden01_max, s_gden01_min, isol))

                            g.FillPolygon(s, tp)

                            s.Dispose()

                            Dim penna As New Pen(Color.Black)

                            g.DrawLine(penna, puntomedio, esop)

                            penna.Dispose()
                        End If
                    End If
                End If

            Next i

        End If
    End Sub

    Private Function PuntoMedioQuadretto(ByVal p0 As PointF, ByVal p1 As PointF, ByVal val0 As Double, ByVal val1 As Double, ByVal isol As Double) As PointF

        ' This is linear interpolation along the edge. For example, X 0 to 10 with values 1 to
        ' 3 and isol 2 gives X = 5. Callers must pass val0 <> val1.
        PuntoMedioQuadretto.X = p0.X + (isol - val0) * (p1.X - p0.X) / (val1 - val0)
        PuntoMedioQuadretto.Y = p0.Y + (isol - val0) * (p1.Y - p0.Y) / (val1 - val0)

    End Function


    ''' <summary>
    ''' Draws the density-class legend on the right: 10 bands, each with a colour swatch and a
    ''' range label.
    ''' </summary>
    Public Sub LegendaDensitaDX(ByVal g As Graphics, ByVal xq As Double, ByVal yq As Double, ByVal lq As Double)

        Dim lim As Double
        ' a sinistra voglio scrivere 100*conc_max * 1/area_lettura            
        ' cioè % di poli per unita' di area 1%

        Dim f1, f2 As System.Drawing.Font
        Dim slpen As Pen
        Dim spen As Pen
        Dim cellrecOrg As Rectangle
        Dim cellrec01, cellrec02, cellrec03 As Rectangle
        Dim cellrec04, cellrec05, cellrec06 As Rectangle
        Dim cellrec07, cellrec08, cellrec09 As Rectangle
        Dim cellrec10, cellrec11, cellrec12 As Rectangle
        Dim cellrec13, cellrec14, cellrec15 As Rectangle
        Dim cellrec16, cellrec17, cellrec18 As Rectangle
        Dim cellrec19, cellrec20, cellrec21 As Rectangle
        Dim cellrec22, cellrec23, cellrec24 As Rectangle
        Dim cellrec25, cellrec26, cellrec27 As Rectangle
        Dim cellrec28, cellrec29, cellrec30 As Rectangle


        ' The block is lq/3.5 wide and lq/8 high, split into 5 rows and 2 columns. Each
        ' half-width column holds a swatch (1/8 of the block width) and a label (3/8).
        cellrecOrg = New Rectangle(CInt(xq * 1.2 + lq - lq / 4.5), CInt(yq * 1.2 + lq - lq / 10), CInt(lq / 3.5), CInt(lq / 8))

        cellrec01 = New Rectangle(cellrecOrg.X, cellrecOrg.Y, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))
        cellrec02 = New Rectangle(cellrec01.X, cellrec01.Y + cellrec01.Height, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))
        cellrec03 = New Rectangle(cellrec02.X, cellrec02.Y + cellrec02.Height, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))
        cellrec04 = New Rectangle(cellrec03.X, cellrec03.Y + cellrec03.Height, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))
        cellrec05 = New Rectangle(cellrec04.X, cellrec04.Y + cellrec04.Height, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))

        cellrec06 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec01.Y, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))
        cellrec07 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec02.Y, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))
        cellrec08 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec03.Y, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))
        cellrec09 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec04.Y, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))
        cellrec10 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec05.Y, CInt(cellrecOrg.Width / 2), CInt(cellrecOrg.Height / 5))

        slpen = New Pen(Color.Black, 1.0F)
        spen = New Pen(Color.Black, 4.0F)


        slpen.StartCap = Drawing2D.LineCap.Round
        slpen.EndCap = Drawing2D.LineCap.Round

        cellrec11 = New Rectangle(cellrecOrg.X, cellrecOrg.Y, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))
        cellrec12 = New Rectangle(cellrec01.X, cellrec01.Y + cellrec01.Height, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))
        cellrec13 = New Rectangle(cellrec02.X, cellrec02.Y + cellrec02.Height, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))
        cellrec14 = New Rectangle(cellrec03.X, cellrec03.Y + cellrec03.Height, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))
        cellrec15 = New Rectangle(cellrec04.X, cellrec04.Y + cellrec04.Height, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))

        cellrec16 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec01.Y, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))
        cellrec17 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec02.Y, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))
        cellrec18 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec03.Y, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))
        cellrec19 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec04.Y, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))
        cellrec20 = New Rectangle(cellrec01.X + cellrec01.Width, cellrec05.Y, CInt(cellrecOrg.Width / 8), CInt(cellrecOrg.Height / 5))

        cellrec21 = New Rectangle(cellrecOrg.X + cellrec11.Width, cellrecOrg.Y, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))
        cellrec22 = New Rectangle(cellrec01.X + cellrec11.Width, cellrec01.Y + cellrec01.Height, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))
        cellrec23 = New Rectangle(cellrec01.X + cellrec11.Width, cellrec02.Y + cellrec02.Height, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))
        cellrec24 = New Rectangle(cellrec01.X + cellrec11.Width, cellrec03.Y + cellrec03.Height, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))
        cellrec25 = New Rectangle(cellrec01.X + cellrec11.Width, cellrec04.Y + cellrec04.Height, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))

        cellrec26 = New Rectangle(cellrec06.X + cellrec11.Width, cellrec01.Y, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))
        cellrec27 = New Rectangle(cellrec06.X + cellrec11.Width, cellrec02.Y, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))
        cellrec28 = New Rectangle(cellrec06.X + cellrec11.Width, cellrec03.Y, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))
        cellrec29 = New Rectangle(cellrec06.X + cellrec11.Width, cellrec04.Y, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))
        cellrec30 = New Rectangle(cellrec06.X + cellrec11.Width, cellrec05.Y, CInt(cellrecOrg.Width * 3 / 8), CInt(cellrecOrg.Height / 5))

        ' Swatches are filled down the left column and then down the right. There are nine
        ' colours. The tenth cell, cellrec20, beside "0.0 - …", is only outlined. The labels
        ' run from the highest band at the top left to the lowest at the bottom right.
        Dim sbrush As New SolidBrush(Color.FromArgb(240, 240, 0, 0))
        g.FillRectangle(sbrush, cellrec11)
        sbrush.Color = Color.FromArgb(230, 255, 66, 66)
        g.FillRectangle(sbrush, cellrec12)
        sbrush.Color = Color.FromArgb(220, 255, 130, 66)
        g.FillRectangle(sbrush, cellrec13)
        sbrush.Color = Color.FromArgb(215, 245, 234, 14)
        g.FillRectangle(sbrush, cellrec14)
        sbrush.Color = Color.FromArgb(210, 72, 234, 26)
        g.FillRectangle(sbrush, cellrec15)
        sbrush.Color = Color.FromArgb(205, 5, 195, 115)
        g.FillRectangle(sbrush, cellrec16)
        sbrush.Color = Color.FromArgb(200, 18, 237, 204)
        g.FillRectangle(sbrush, cellrec17)
        sbrush.Color = Color.FromArgb(190, 9, 121, 247)
        g.FillRectangle(sbrush, cellrec18)
        sbrush.Color = Color.FromArgb(185, 181, 10, 245)
        g.FillRectangle(sbrush, cellrec19)

        g.DrawRectangle(slpen, cellrec11)
        g.DrawRectangle(slpen, cellrec12)
        g.DrawRectangle(slpen, cellrec13)
        g.DrawRectangle(slpen, cellrec14)
        g.DrawRectangle(slpen, cellrec15)
        g.DrawRectangle(slpen, cellrec16)
        g.DrawRectangle(slpen, cellrec17)
        g.DrawRectangle(slpen, cellrec18)
        g.DrawRectangle(slpen, cellrec19)
        g.DrawRectangle(slpen, cellrec20)

        f1 = New Font("Arial", CInt(lq / 65), System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel)
        f2 = New Font("Arial", CInt(lq / 40), System.Drawing.FontStyle.Underline, GraphicsUnit.Pixel)

        ' The legend bands are tenths of max, as the contour levels in DisegnaReticolo are
        ' tenths of max - min with min 0, written with one decimal as the max is. For example,
        ' max 7.3 gives a top label "6.6 - 7.3 %" and a bottom label "0.0 - 0.7 %".
        lim = s_gden01_max

        With g
            .DrawString("% di Densità", f2, Brushes.Red, CInt(cellrecOrg.X + (cellrecOrg.Width / 5.5)), CInt(cellrecOrg.Y - lq / 25)) 'f primo oggetto nella seconda tabella
        End With

        Dim cellRectF As RectangleF = New RectangleF(cellrec21.X, cellrec21.Y, cellrec21.Width, cellrec21.Height)
        g.DrawString(" " & Format(lim * 0.9, "0.0") & " - " & Format(lim, "0.0") & " %", f1, Brushes.Blue, cellRectF)

        cellRectF = New RectangleF(cellrec22.X, cellrec22.Y, cellrec22.Width, cellrec22.Height)
        g.DrawString(" " & Format(lim * 0.8, "0.0") & " - " & Format(lim * 0.9, "0.0") & " %", f1, Brushes.Blue, cellRectF)

        cellRectF = New RectangleF(cellrec23.X, cellrec23.Y, cellrec23.Width, cellrec23.Height)
        g.DrawString(" " & Format(lim * 0.7, "0.0") & " - " & Format(lim * 0.8, "0.0") & " %", f1, Brushes.Blue, cellRectF)

        cellRectF = New RectangleF(cellrec24.X, cellrec24.Y, cellrec24.Width, cellrec24.Height)
        g.DrawString(" " & Format(lim * 0.6, "0.0") & " - " & Format(lim * 0.7, "0.0") & " %", f1, Brushes.Blue, cellRectF)

        cellRectF = New RectangleF(cellrec25.X, cellrec25.Y, cellrec25.Width, cellrec25.Height)
        g.DrawString(" " & Format(lim * 0.5, "0.0") & " - " & Format(lim * 0.6, "0.0") & " %", f1, Brushes.Blue, cellRectF)



        cellRectF = New RectangleF(cellrec26.X, cellrec26.Y, cellrec26.Width, cellrec26.Height)
        g.DrawString(" " & Format(lim * 0.4, "0.0") & " - " & Format(lim * 0.5, "0.0") & " %", f1, Brushes.Blue, cellRectF)

        cellRectF = New RectangleF(cellrec27.X, cellrec27.Y, cellrec27.Width, cellrec27.Height)
        g.DrawString(" " & Format(lim * 0.3, "0.0") & " - " & Format(lim * 0.4, "0.0") & " %", f1, Brushes.Blue, cellRectF)

        cellRectF = New RectangleF(cellrec28.X, cellrec28.Y, cellrec28.Width, cellrec28.Height)
        g.DrawString(" " & Format(lim * 0.2, "0.0") & " - " & Format(lim * 0.3, "0.0") & " %", f1, Brushes.Blue, cellRectF)

        cellRectF = New RectangleF(cellrec29.X, cellrec29.Y, cellrec29.Width, cellrec29.Height)
        g.DrawString(" " & Format(lim * 0.1, "0.0") & " - " & Format(lim * 0.2, "0.0") & " %", f1, Brushes.Blue, cellRectF)

        cellRectF = New RectangleF(cellrec30.X, cellrec30.Y, cellrec30.Width, cellrec30.Height)
        g.DrawString(" 0.0 - " & Format(lim * 0.1, "0.0") & " %", f1, Brushes.Blue, cellRectF)


        slpen.Dispose()
        spen.Dispose()
        sbrush.Dispose()
        f1.Dispose()
        f2.Dispose()


    End Sub


    ''' <summary>
    ''' Draws the data summary on the left: max concentration, pole count, counting area and
    ''' whether weighting is on.
    ''' </summary>
    Public Sub LegendaDensitaSX(ByVal g As Graphics, ByVal xq As Double, ByVal yq As Double, ByVal lq As Double)
        Dim f1, f2 As System.Drawing.Font

        Dim cellrecOrg As Rectangle
        Dim cellrec01, cellrec02, cellrec03 As Rectangle
        Dim cellrec04, cellrec05 As Rectangle


        Dim slpen As Pen

        cellrecOrg = New Rectangle(CInt(xq * 0.3), CInt(yq * 1.2 + lq - lq / 10), CInt(lq / 3.5), CInt(lq / 8))

        cellrec01 = New Rectangle(cellrecOrg.X, cellrecOrg.Y, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
        cellrec02 = New Rectangle(cellrec01.X, cellrec01.Y + cellrec01.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
        cellrec03 = New Rectangle(cellrec02.X, cellrec02.Y + cellrec02.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
        cellrec04 = New Rectangle(cellrec03.X, cellrec03.Y + cellrec03.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
        cellrec05 = New Rectangle(cellrec04.X, cellrec04.Y + cellrec04.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
        slpen = New Pen(Color.Black, 1.0F)

        f1 = New Font("Arial", CInt(lq / 55), System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel)
        'seconda font f2
        f2 = New Font("Arial", CInt(lq / 40), System.Drawing.FontStyle.Underline, GraphicsUnit.Pixel)


        With g
            .DrawString("Dati", f2, Brushes.Red, CInt(cellrecOrg.X + (cellrecOrg.Width / 5.5)), CInt(cellrecOrg.Y - lq / 25)) 'f secondo oggetto nella seconda tabella
        End With


        Dim cellRectF As RectangleF

        cellRectF = New RectangleF(cellrecOrg.X, cellrecOrg.Y, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
        ' N1 prints one decimal, using the current culture's separator.
        g.DrawString(String.Format("Concentrazione max = {0:N1}", s_gden01_max), f1, Brushes.Blue, cellRectF)

        cellRectF = New RectangleF(cellrec01.X, cellrec01.Y + cellrec01.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
        g.DrawString(String.Format("Numero Poli analizzati: " & CStr(g_numgia), s_gden01_max), f1, Brushes.Blue, cellRectF)


        ' These are exact Double comparisons, so a line is printed only when s_aper holds
        ' exactly one of these literals (√100, √20, √10, √200, √1000, circle = 1/aper² of the
        ' net). Any other value leaves the row blank.
        If s_aper = 10 Then
            cellRectF = New RectangleF(cellrec02.X, cellrec02.Y + cellrec02.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
            g.DrawString(String.Format("     area = 1%"), f1, Brushes.Blue, cellRectF)
        End If
        If s_aper = 4.47213595499958 Then
            cellRectF = New RectangleF(cellrec02.X, cellrec02.Y + cellrec02.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
            g.DrawString(String.Format("    area = 5%"), f1, Brushes.Blue, cellRectF)
        End If
        If s_aper = 3.16227766 Then
            cellRectF = New RectangleF(cellrec02.X, cellrec02.Y + cellrec02.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
            g.DrawString(String.Format("    area = 10%"), f1, Brushes.Blue, cellRectF)
        End If
        If s_aper = 14.14213562 Then
            cellRectF = New RectangleF(cellrec02.X, cellrec02.Y + cellrec02.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
            g.DrawString(String.Format("    area = 0.5%"), f1, Brushes.Blue, cellRectF)
        End If
        If s_aper = 31.6227766 Then
            cellRectF = New RectangleF(cellrec02.X, cellrec02.Y + cellrec02.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
            g.DrawString(String.Format("    % area = 0.1%"), f1, Brushes.Blue, cellRectF)
        End If

        ' Rows 3 and 4 show the line orientation only when weighting is on. Otherwise only row
        ' 3 is used.
        If s_usapeso Then
            cellRectF = New RectangleF(cellrec03.X, cellrec03.Y + cellrec03.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
            g.DrawString("Correz.SI, linea di stendimento:", f1, Brushes.Blue, cellRectF)
            cellRectF = New RectangleF(cellrec04.X, cellrec04.Y + cellrec04.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
            g.DrawString("    dip: " & CStr(s_diplinea) & "°    dip-dir: " & CStr(s_dipdirlinea) & "°", f1, Brushes.Blue, cellRectF)
        Else
            cellRectF = New RectangleF(cellrec03.X, cellrec03.Y + cellrec03.Height, cellrecOrg.Width, CInt(cellrecOrg.Height / 5))
            g.DrawString("Correzione NO", f1, Brushes.Blue, cellRectF)
        End If

        f1.Dispose()
        f2.Dispose()
        slpen.Dispose()

    End Sub
End Module

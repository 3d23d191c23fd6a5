Imports MideVan

''' <summary>
''' Disegni delle armature dei tipi di plinto: pianta delle barre inferiori e superiori, sezioni
''' lungo x e lungo y con le barre tagliate, tabella delle barre. Il disegno del tipo parte da
''' (x0, y0), centro del plinto; scala riduce i testi.
''' </summary>
Public Module DisegniFerri

    ''' <summary>
    ''' Draws the reinforcement of a plinth type onto an ICadDisegno: plan views of the bottom and
    ''' top bar layers, the X and Y cross-sections with the cut bars as circles, and a bar schedule
    ''' per diameter. Geom reads the type's sides, height and covers, and Campi lists each
    ''' reinforcement field as a bar count and diameter. PiantaStrato and Sezione both spread all
    ''' bars of a group evenly over the side minus twice the lateral cover. The public Disegna*
    ''' routines only fix the plinth shape, the layer or the section direction. The schedule sums
    ''' bars per diameter through DispoFerri.
    ''' </summary>
    Private ReadOnly AllCentro As New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Centro)
    Private ReadOnly AllSinistra As New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centro)

    ' Dati di un tipo di plinto per i disegni delle armature.
    Private Structure GeomFerri
        ''' <summary>
        ''' B is the side along x and A the side along y, as Contorno receives them; for a square
        ''' type both come from the same A value.
        ''' </summary>
        Public B, A, H As Double
        ''' <summary>
        ''' Lateral covers shrink the width the bars are spread over in each layer; copInf and
        ''' copSup offset the cut bars from the bottom and top faces in the sections.
        ''' </summary>
        Public latInf, latSup, copInf, copSup As Double
    End Structure

    ''' <summary>
    ''' Any type other than quadrato is read from the rectangular tables.
    ''' </summary>
    Private Function Geom(ByVal tp As tipo_plinto, ByVal ip As Integer) As GeomFerri
        Dim g As New GeomFerri
        If tp = tipo_plinto.quadrato Then
            g.B = PL1_pl_quad_A(ip) : g.A = PL1_pl_quad_A(ip) : g.H = PL1_pl_quad_H(ip)
            g.latInf = PL6_quad_inf_r1(ip) : g.latSup = PL6_quad_sup_r1(ip)
            g.copInf = PL6_quad_inf_r2(ip) : g.copSup = PL6_quad_sup_r2(ip)
        Else
            g.B = PL1_pl_rett_B(ip) : g.A = PL1_pl_rett_A(ip) : g.H = PL1_pl_rett_H(ip)
            g.latInf = PL6_rett_inf_r1(ip) : g.latSup = PL6_rett_sup_r1(ip)
            g.copInf = PL6_rett_inf_r2(ip) : g.copSup = PL6_rett_sup_r2(ip)
        End If
        Return g
    End Function

    ' Numero di barre e diametro di ogni campo dello strato sos e del gruppo xoy.
    Private Function Campi(ByVal tp As tipo_plinto, ByVal ip As Integer, ByVal sos As Integer, ByVal xoy As Integer) As List(Of KeyValuePair(Of Integer, Double))
        Dim l As New List(Of KeyValuePair(Of Integer, Double))
        ' With zero fields the loop never runs and the list is empty; each entry's Key is the bar
        ' count and its Value the diameter looked up through the field's index into PL8_fer_phi.
        Dim n As Integer = If(tp = tipo_plinto.quadrato, PL7_quad_camp_numCam(ip, sos, xoy), PL7_rett_camp_numCam(ip, sos, xoy))
        For i As Integer = 0 To n - 1
            If tp = tipo_plinto.quadrato Then
                l.Add(New KeyValuePair(Of Integer, Double)(PL7_quad_camp_numFer(ip, sos, xoy, i), PL8_fer_phi(PL7_quad_camp_puntatF(ip, sos, xoy, i))))
            Else
                l.Add(New KeyValuePair(Of Integer, Double)(PL7_rett_camp_numFer(ip, sos, xoy, i), PL8_fer_phi(PL7_rett_camp_puntatF(ip, sos, xoy, i))))
            End If
        Next
        Return l
    End Function

    ' Contorno del plinto di lati B (x) e A (y) centrato in (x0, y0).
    Private Sub Contorno(ByVal d As ICadDisegno, ByVal x0 As Double, ByVal y0 As Double, ByVal bx As Double, ByVal by As Double)
        ' Vertices run counter-clockwise from the bottom-left corner.
        Dim pol As New G2dPoligono(4)
        pol.Vertice(0) = New G2dPunto(x0 - 0.5 * bx, y0 - 0.5 * by)
        pol.Vertice(1) = New G2dPunto(x0 + 0.5 * bx, y0 - 0.5 * by)
        pol.Vertice(2) = New G2dPunto(x0 + 0.5 * bx, y0 + 0.5 * by)
        pol.Vertice(3) = New G2dPunto(x0 - 0.5 * bx, y0 + 0.5 * by)
        d.AggiungiPoligono(pol, "", Color.Black)
    End Sub

    ' Pianta di uno strato: barre del gruppo 1 lungo x distribuite su y, del gruppo 0 lungo y
    ' distribuite su x; il pilastro di massimo ingombro tratteggiato al centro.
    Private Sub PiantaStrato(ByVal d As ICadDisegno, ByVal tp As tipo_plinto, ByVal ip As Integer, ByVal sos As Integer, _
                             ByVal x0 As Double, ByVal y0 As Double, ByVal tpil As tipo_bicch, ByVal ipil As Integer, _
                             ByVal scala As Double, ByVal titolo As Boolean)
        Dim g As GeomFerri = Geom(tp, ip)
        Dim lat As Double = If(sos = 0, g.latInf, g.latSup)
        Contorno(d, x0, y0, g.B, g.A)
        ' Every column shape is drawn as a square of equal area, e.g. a circular column of
        ' diameter 40 (area 1256.6) becomes a square of side about 35.4.
        If ipil >= 0 AndAlso tpil <> tipo_bicch.nessuno Then
            Dim a As Double = Math.Sqrt(AreaPilastro(tpil, ipil))
            Contorno(d, x0, y0, a, a)
        End If
        ' Group 1 bars are horizontal segments stacked along y; group 0 bars are vertical segments
        ' spread along x.
        For xoy As Integer = 0 To 1
            Dim ntot As Integer = 0
            ' A first pass counts the bars of all fields so the spacing covers the whole group; an
            ' empty group is skipped before ntot is used as a divisor.
            For Each c As KeyValuePair(Of Integer, Double) In Campi(tp, ip, sos, xoy)
                ntot += c.Key
            Next
            If ntot = 0 Then Continue For
            Dim k As Integer = 0
            Dim larg As Double = If(xoy = 1, g.A, g.B) - 2 * lat
            ' The drawn bar length is the other side minus both lateral covers; bends are not
            ' shown in plan.
            Dim lung As Double = If(xoy = 1, g.B, g.A) - 2 * lat
            For Each c As KeyValuePair(Of Integer, Double) In Campi(tp, ip, sos, xoy)
                For j As Integer = 0 To c.Key - 1
                    ' Each bar sits at the centre of one of ntot equal strips, and k keeps
                    ' counting across fields, so fields are laid out in list order. For example A
                    ' = 200, lat = 5, ntot = 4 gives larg = 190 and t = -71.25, -23.75, 23.75,
                    ' 71.25.
                    Dim t As Double = -0.5 * larg + larg * (k + 0.5) / ntot
                    If xoy = 1 Then
                        d.AggiungiSegmento(New G2dPunto(x0 - 0.5 * lung, y0 + t), New G2dPunto(x0 + 0.5 * lung, y0 + t), "", Color.Red)
                    Else
                        d.AggiungiSegmento(New G2dPunto(x0 + t, y0 - 0.5 * lung), New G2dPunto(x0 + t, y0 + 0.5 * lung), "", Color.Red)
                    End If
                    k += 1
                Next
            Next
        Next
        If titolo Then
            ' The title sits above the top edge, with a gap of 0.1·A·scala.
            d.AggiungiTesto(New G2dPunto(x0, y0 + 0.5 * g.A + 0.1 * g.A * scala), If(sos = 0, "Armatura inferiore", "Armatura superiore"), 0, AllCentro, "", Color.Black)
        End If
    End Sub

    ' Sezione per la flessione lungo x (xoy 0, larga A) o lungo y (xoy 1, larga B): contorno alto
    ' H e le barre tagliate dei due strati, del gruppo 1 - xoy, come cerchi del loro diametro.
    Private Sub Sezione(ByVal d As ICadDisegno, ByVal tp As tipo_plinto, ByVal ip As Integer, ByVal xoy As Integer, _
                        ByVal x0 As Double, ByVal y0 As Double, ByVal scala As Double)
        Dim g As GeomFerri = Geom(tp, ip)
        ' Section X is A wide and shows the group 1 bars, which in plan are spread along A;
        ' Section Y is B wide and shows group 0.
        Dim larg As Double = If(xoy = 0, g.A, g.B)
        Contorno(d, x0, y0, larg, g.H)
        For sos As Integer = 0 To 1
            Dim lat As Double = If(sos = 0, g.latInf, g.latSup)
            Dim cop As Double = If(sos = 0, g.copInf, g.copSup)
            Dim ntot As Integer = 0
            For Each c As KeyValuePair(Of Integer, Double) In Campi(tp, ip, sos, 1 - xoy)
                ntot += c.Key
            Next
            ' If a layer has no bars the inner loop never runs, so the division by ntot is never
            ' evaluated.
            Dim k As Integer = 0
            For Each c As KeyValuePair(Of Integer, Double) In Campi(tp, ip, sos, 1 - xoy)
                For j As Integer = 0 To c.Key - 1
                    Dim t As Double = -0.5 * (larg - 2 * lat) + (larg - 2 * lat) * (k + 0.5) / ntot
                    ' Circle centres sit one cover plus one radius inside the face. For example H
                    ' = 60, cop = 4, φ = 1.6 puts a bottom bar at y0 - 25.2.
                    Dim z As Double = If(sos = 0, y0 - 0.5 * g.H + cop + 0.5 * c.Value, y0 + 0.5 * g.H - cop - 0.5 * c.Value)
                    d.AggiungiCerchio(New G2dPunto(x0 + t, z), 0.5 * c.Value, "", Color.Red)
                    k += 1
                Next
            Next
        Next
        d.AggiungiTesto(New G2dPunto(x0, y0 + 0.5 * g.H + 0.1 * g.H * scala), If(xoy = 0, "Sezione X", "Sezione Y"), 0, AllCentro, "", Color.Black)
    End Sub

    ''' <summary>
    ''' The plan entry points pass sos 0 for the bottom layer and 1 for the top layer.
    ''' </summary>
    Public Sub DisegnaArmaturaInfQuad(ByVal d As ICadDisegno, ByVal ip As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                                      ByVal tpil As tipo_bicch, ByVal ipil As Integer, ByVal scala As Double, ByVal titolo As Boolean)
        PiantaStrato(d, tipo_plinto.quadrato, ip, 0, x0, y0, tpil, ipil, scala, titolo)
    End Sub

    Public Sub DisegnaArmaturaSupQuad(ByVal d As ICadDisegno, ByVal ip As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                                      ByVal tpil As tipo_bicch, ByVal ipil As Integer, ByVal scala As Double, ByVal titolo As Boolean)
        PiantaStrato(d, tipo_plinto.quadrato, ip, 1, x0, y0, tpil, ipil, scala, titolo)
    End Sub

    Public Sub DisegnaArmaturaInfRett(ByVal d As ICadDisegno, ByVal ip As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                                      ByVal tpil As tipo_bicch, ByVal ipil As Integer, ByVal scala As Double, ByVal titolo As Boolean)
        PiantaStrato(d, tipo_plinto.rettangolare, ip, 0, x0, y0, tpil, ipil, scala, titolo)
    End Sub

    Public Sub DisegnaArmaturaSupRett(ByVal d As ICadDisegno, ByVal ip As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                                      ByVal tpil As tipo_bicch, ByVal ipil As Integer, ByVal scala As Double, ByVal titolo As Boolean)
        PiantaStrato(d, tipo_plinto.rettangolare, ip, 1, x0, y0, tpil, ipil, scala, titolo)
    End Sub

    ''' <summary>
    ''' The section entry points pass xoy 0 for Section X and 1 for Section Y.
    ''' </summary>
    Public Sub DisegnaArmaturaSezXQuad(ByVal d As ICadDisegno, ByVal ip As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                                       ByVal tpil As tipo_bicch, ByVal ipil As Integer, ByVal scala As Double)
        Sezione(d, tipo_plinto.quadrato, ip, 0, x0, y0, scala)
    End Sub

    Public Sub DisegnaArmaturaSezYQuad(ByVal d As ICadDisegno, ByVal ip As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                                       ByVal tpil As tipo_bicch, ByVal ipil As Integer, ByVal scala As Double)
        Sezione(d, tipo_plinto.quadrato, ip, 1, x0, y0, scala)
    End Sub

    Public Sub DisegnaArmaturaSezXRett(ByVal d As ICadDisegno, ByVal ip As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                                       ByVal tpil As tipo_bicch, ByVal ipil As Integer, ByVal scala As Double)
        Sezione(d, tipo_plinto.rettangolare, ip, 0, x0, y0, scala)
    End Sub

    Public Sub DisegnaArmaturaSezYRett(ByVal d As ICadDisegno, ByVal ip As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                                       ByVal tpil As tipo_bicch, ByVal ipil As Integer, ByVal scala As Double)
        Sezione(d, tipo_plinto.rettangolare, ip, 1, x0, y0, scala)
    End Sub

    ''' <summary>
    ''' Tabella delle barre del tipo di plinto a partire da (x0, y0): per ogni diametro usato il
    ''' numero, la lunghezza totale e il peso (distinta).
    ''' </summary>
    Public Sub DisegnaArmaturaTabQuadRett(ByVal d As ICadDisegno, ByVal ip As Integer, ByVal tp As tipo_plinto, ByVal x0 As Double, ByVal y0 As Double, _
                                          ByVal tpil As tipo_bicch, ByVal ipil As Integer, ByVal scala As Double)
        Dim g As GeomFerri = Geom(tp, ip)
        ' Row height is 8% of the larger side, but never below 5. For example a 200 side gives 16,
        ' while a 40 side gives 3.2, raised to 5.
        Dim hr As Double = Math.Max(0.08 * Math.Max(g.A, g.B), 5)
        ' Distinta stays True while the schedule rows are built and is set back to False at the
        ' end.
        Distinta = True
        d.AggiungiTesto(New G2dPunto(x0, y0), "Distinta barre", 0, AllSinistra, "", Color.Black)
        Dim r As Integer = 1
        Dim ptot As Double = 0
        ' Each diameter index is checked; DispoFerri sums that diameter over both layers and both
        ' groups, and unused diameters add no row. Row r starts at 1, so the first entry falls one
        ' row below the heading.
        For f As Integer = 0 To PL8_fer_num - 1
            Dim df As New DispoFerri(f, tp, ip)
            If df.NumeroFerri = 0 Then Continue For
            ' Diameter is kept in cm and printed times 10, so 1.6 appears as ø16. Total length is
            ' in cm and weight in daN.
            d.AggiungiTesto(New G2dPunto(x0, y0 - r * hr), String.Format("{0} ø{1:0} L tot = {2:0} cm  peso = {3:0.0} daN", _
                            df.NumeroFerri, 10 * df.Diametro, df.LunghezzaTotale, df.PesoFerri), 0, AllSinistra, "", Color.Black)
            ptot += df.PesoFerri
            r += 1
        Next
        ' The total goes one row below the last used diameter. With no bars it lands right under
        ' the heading and reads 0.0.
        d.AggiungiTesto(New G2dPunto(x0, y0 - r * hr), String.Format("Peso totale = {0:0.0} daN", ptot), 0, AllSinistra, "", Color.Black)
        Distinta = False
    End Sub

End Module

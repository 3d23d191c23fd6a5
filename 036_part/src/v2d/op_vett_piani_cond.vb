Namespace v2d
    ''' <summary>
    ''' Vectors and points of the plane, shared by the programs (this one file is compiled into each
    ''' project that imports its v2d.op_vett_piani_cond). A vector is an array with the first
    ''' coordinate (z or x) in 0 and the second (y) in 1. Angles are in radians, counterclockwise
    ''' from the first axis. A line is given by one of its points and the angle of its direction.
    ''' Sections run clockwise, so an arc with positive radius turns clockwise from its first end to
    ''' its second, with the centre on the right of the chord. They are shared members of a class,
    ''' so that a file importing the namespaces v2d and v3d together calls the 3-D ones.
    ''' </summary>
    NotInheritable Class op_vett_piani_cond
        Private Const NULLOLOC_geometria As Double = 0.0000001

        Public Shared Sub vettore_da_segmento(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal v() As Double)
            v(0) = x1 - x0
            v(1) = y1 - y0
        End Sub

        Public Shared Sub versore_da_segmento(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal v() As Double)
            vettore_da_segmento(x0, y0, x1, y1, v)
            fissa_lunghezza_vettore(v, 1.0#)
        End Sub

        Public Shared Sub vettore_da_segmento_e_fissa_lunghezza(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, _
                                                         ByVal v() As Double, ByVal lunghezza As Double)
            vettore_da_segmento(x0, y0, x1, y1, v)
            fissa_lunghezza_vettore(v, lunghezza)
        End Sub

        Public Shared Function modulo_vettore_(ByVal v() As Double) As Double
            Return Math.Sqrt(v(0) * v(0) + v(1) * v(1))
        End Function

        ''' <summary>
        ''' Scales v to the length lunghezza (a negative one turns it round); ritorno is 0 and v is
        ''' left as it is when v is null.
        ''' </summary>
        Public Shared Sub fissa_lunghezza_vettore(ByVal v() As Double, ByVal lunghezza As Double, Optional ByRef ritorno As Integer = 1)
            Dim modulo As Double = modulo_vettore_(v)
            ritorno = 1
            If modulo < NULLOLOC_geometria Then
                ritorno = 0
                Exit Sub
            End If
            v(0) = v(0) * lunghezza / modulo
            v(1) = v(1) * lunghezza / modulo
        End Sub

        ''' <summary>
        ''' vp is v turned by a right angle counterclockwise.
        ''' </summary>
        Public Shared Sub vettoreortogonale(ByVal v() As Double, ByVal vp() As Double)
            Dim x As Double = v(0)
            vp(0) = -v(1)
            vp(1) = x
        End Sub

        Public Shared Sub vettoreortogonale_e_fissa_lunghezza(ByVal v() As Double, ByVal vp() As Double, ByVal lunghezza As Double)
            vettoreortogonale(v, vp)
            fissa_lunghezza_vettore(vp, lunghezza)
        End Sub

        Public Shared Sub invertiversovettore(ByVal v() As Double)
            v(0) = -v(0)
            v(1) = -v(1)
        End Sub

        Public Shared Sub somma_vettori(ByVal v1() As Double, ByVal v2() As Double, ByVal v3() As Double, ByVal ris() As Double)
            ris(0) = v1(0) + v2(0) + v3(0)
            ris(1) = v1(1) + v2(1) + v3(1)
        End Sub

        ''' <summary>
        ''' The point (x1, y1) reached from (x0, y0) along v.
        ''' </summary>
        Public Shared Sub puntopiuvettore(ByVal x0 As Double, ByVal y0 As Double, ByRef x1 As Double, ByRef y1 As Double, ByVal v() As Double)
            x1 = x0 + v(0)
            y1 = y0 + v(1)
        End Sub

        ''' <summary>
        ''' The angle of v in 0..2PI (0 for the null vector).
        ''' </summary>
        Public Shared Function angolo_vettore_(ByVal v() As Double) As Double
            If modulo_vettore_(v) < NULLOLOC_geometria Then Return 0
            Dim ang As Double = Math.Atan2(v(1), v(0))
            If ang < 0 Then ang += 2 * Math.PI
            Return ang
        End Function

        ''' <summary>
        ''' Turns v counterclockwise by angolo.
        ''' </summary>
        Public Shared Sub ruota_vettore(ByVal v() As Double, ByVal angolo As Double)
            Dim x As Double = v(0) * Math.Cos(angolo) - v(1) * Math.Sin(angolo)
            v(1) = v(0) * Math.Sin(angolo) + v(1) * Math.Cos(angolo)
            v(0) = x
        End Sub

        ''' <summary>
        ''' 1 when the angle ang lies on the counterclockwise sweep from tetaA to tetaB.
        ''' </summary>
        Public Shared Function vettore_interno_da_angoli_(ByVal tetaA As Double, ByVal tetaB As Double, ByVal ang As Double) As Integer
            tetaA = AngoloNormale_(tetaA)
            tetaB = AngoloNormale_(tetaB)
            ang = AngoloNormale_(ang)
            If tetaB <= tetaA Then tetaB += 2 * Math.PI
            If ang < tetaA Then ang += 2 * Math.PI
            Return If(ang <= tetaB + NULLOLOC_geometria, 1, 0)
        End Function

        Private Shared Function AngoloNormale_(ByVal ang As Double) As Double
            ang = ang Mod (2 * Math.PI)
            If ang < 0 Then ang += 2 * Math.PI
            Return ang
        End Function

        ''' <summary>
        ''' The line parallel to the one from (x1, y1) to (x2, y2) at the distance distanza, on its
        ''' left (dove = 0) or on its right (dove = 1): a point (xp, yp) of it and its angle p.
        ''' </summary>
        Public Shared Sub retta_parallela(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal distanza As Double, _
                                   ByRef xp As Double, ByRef yp As Double, ByRef p As Double, Optional ByVal dove As Integer = 0)
            Dim v(1), vp(1) As Double
            vettore_da_segmento(x1, y1, x2, y2, v)
            p = angolo_vettore_(v)
            vettoreortogonale(v, vp)
            fissa_lunghezza_vettore(vp, If(dove = 0, distanza, -distanza))
            puntopiuvettore(x1, y1, xp, yp, vp)
        End Sub

        ''' <summary>
        ''' The crossing (xi, yi) of the line through (x1, y1) with angle p1 and the one through
        ''' (x2, y2) with angle p2; parallele is 1 (and the point is not set) when they don't cross.
        ''' </summary>
        Public Shared Sub intersezione_rette(ByVal x1 As Double, ByVal y1 As Double, ByVal p1 As Double, _
                                      ByVal x2 As Double, ByVal y2 As Double, ByVal p2 As Double, _
                                      ByRef xi As Double, ByRef yi As Double, ByRef parallele As Integer)
            Dim nro As Integer
            intersezione_rette(x1, y1, x1 + Math.Cos(p1), y1 + Math.Sin(p1), x2, y2, x2 + Math.Cos(p2), y2 + Math.Sin(p2), xi, yi, nro)
            parallele = If(nro = 1, 0, 1)
        End Sub

        ''' <summary>
        ''' The crossing (xi, yi) of the line through the first two points with the line through the
        ''' other two: nrointer is 1, or 0 when they are parallel.
        ''' </summary>
        Public Shared Sub intersezione_rette(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                                      ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, _
                                      ByRef xi As Double, ByRef yi As Double, ByRef nrointer As Integer)
            Dim t As Double
            nrointer = ParametroIntersezione_(x1, y1, x2, y2, x3, y3, x4, y4, t)
            If nrointer = 0 Then Exit Sub
            xi = x1 + t * (x2 - x1)
            yi = y1 + t * (y2 - y1)
        End Sub

        Private Shared Function ParametroIntersezione_(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                                                ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, _
                                                ByRef t As Double, Optional ByRef u As Double = 0) As Integer
            Dim den As Double = (x2 - x1) * (y4 - y3) - (y2 - y1) * (x4 - x3)
            Dim scala As Double = Math.Max(modulo_vettore_(New Double() {x2 - x1, y2 - y1}) * modulo_vettore_(New Double() {x4 - x3, y4 - y3}), NULLOLOC_geometria)
            If Math.Abs(den) / scala < NULLOLOC_geometria Then Return 0
            t = ((x3 - x1) * (y4 - y3) - (y3 - y1) * (x4 - x3)) / den
            u = ((x3 - x1) * (y2 - y1) - (y3 - y1) * (x2 - x1)) / den
            Return 1
        End Function

        ''' <summary>
        ''' 1 when the segments (x1, y1)-(x2, y2) and (x3, y3)-(x4, y4) cross (ends included, within
        ''' toll), with the crossing in (xi, yi) and its place along each segment (0 to 1) in t1, t2.
        ''' </summary>
        Public Shared Function intersezione_segmenti_(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                                               ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, _
                                               ByRef xi As Double, ByRef yi As Double, _
                                               Optional ByRef t1 As Double = 0, Optional ByRef t2 As Double = 0, _
                                               Optional ByVal toll As Double = NULLOLOC_geometria) As Integer
            If ParametroIntersezione_(x1, y1, x2, y2, x3, y3, x4, y4, t1, t2) = 0 Then Return 0
            xi = x1 + t1 * (x2 - x1)
            yi = y1 + t1 * (y2 - y1)
            If punto_su_segmento_(xi, yi, x1, y1, x2, y2, toll) = 1 AndAlso punto_su_segmento_(xi, yi, x3, y3, x4, y4, toll) = 1 Then Return 1
            Return 0
        End Function

        ''' <summary>
        ''' 1 when the point (xp, yp) lies on the segment from (x1, y1) to (x2, y2) within toll;
        ''' posizione is 0 when the point falls between the ends, 1 on the first end and 2 on the
        ''' second (within toll).
        ''' </summary>
        Public Shared Function punto_su_segmento_(ByVal xp As Double, ByVal yp As Double, ByVal x1 As Double, ByVal y1 As Double, _
                                           ByVal x2 As Double, ByVal y2 As Double, Optional ByVal toll As Double = NULLOLOC_geometria, _
                                           Optional ByRef posizione As Integer = 0) As Integer
            Dim xt, yt As Double
            Dim dentro, interno As Integer
            posizione = If(Math.Sqrt((xp - x1) ^ 2 + (yp - y1) ^ 2) <= toll, 1, If(Math.Sqrt((xp - x2) ^ 2 + (yp - y2) ^ 2) <= toll, 2, 0))
            proiezione_punto_su_segmento(x1, y1, x2, y2, xp, yp, xt, yt, dentro, interno, toll)
            Return dentro
        End Function

        ''' <summary>
        ''' Projects (xp, yp) on the line of the segment: the foot (xt, yt); pinterno is 1 when the
        ''' point itself lies on the segment, iinterno when the foot falls within it (both within
        ''' toll).
        ''' </summary>
        Public Shared Sub proiezione_punto_su_segmento(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                                                ByVal xp As Double, ByVal yp As Double, ByRef xt As Double, ByRef yt As Double, _
                                                ByRef pinterno As Integer, ByRef iinterno As Integer, Optional ByVal toll As Double = NULLOLOC_geometria)
            Dim lun As Double = Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
            Dim t As Double = Proiezione_(x1, y1, x2, y2, xp, yp, xt, yt)
            Dim margine As Double = If(lun < NULLOLOC_geometria, 0, toll / lun)
            iinterno = If(t >= -margine AndAlso t <= 1 + margine, 1, 0)
            pinterno = If(iinterno = 1 AndAlso Math.Sqrt((xp - xt) ^ 2 + (yp - yt) ^ 2) <= toll, 1, 0)
        End Sub

        Private Shared Function Proiezione_(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                                     ByVal xp As Double, ByVal yp As Double, ByRef xt As Double, ByRef yt As Double) As Double
            Dim lun2 As Double = (x2 - x1) ^ 2 + (y2 - y1) ^ 2
            Dim t As Double = 0
            If lun2 > NULLOLOC_geometria * NULLOLOC_geometria Then t = ((xp - x1) * (x2 - x1) + (yp - y1) * (y2 - y1)) / lun2
            xt = x1 + t * (x2 - x1)
            yt = y1 + t * (y2 - y1)
            Return t
        End Function

        ''' <summary>
        ''' The distance of (xp, yp) from the segment; (xv, yv) is its nearest point.
        ''' </summary>
        Public Shared Function distanza_punto_segmento_(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                                                        ByVal xp As Double, ByVal yp As Double, _
                                                        Optional ByRef xv As Double = 0, Optional ByRef yv As Double = 0) As Double
            Return VarBan.VarieBanali.distanza_punto_segmento_(x1, y1, x2, y2, xp, yp, xv, yv)
        End Function

        ''' <summary>
        ''' The arc from (x0, y0) to (x1, y1) with the radius raggio (positive: clockwise, centre on
        ''' the right of the chord): its centre (xc, yc) and the angles angIni, angFin from which it
        ''' runs counterclockwise. With crescente = 1 angFin is made greater than angIni.
        ''' </summary>
        Public Shared Sub arco_per_due_punti_e_raggio(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal raggio As Double, _
                                               ByRef xc As Double, ByRef yc As Double, ByRef angIni As Double, ByRef angFin As Double, _
                                               Optional ByVal crescente As Integer = 1)
            Dim vcorda(1), vper(1) As Double
            Dim semicorda, freccia As Double
            vettore_da_segmento(x0, y0, x1, y1, vcorda)
            semicorda = modulo_vettore_(vcorda) / 2
            freccia = Math.Sqrt(Math.Abs(raggio * raggio - semicorda * semicorda))
            vettoreortogonale(vcorda, vper)
            fissa_lunghezza_vettore(vper, If(raggio > 0, -freccia, freccia))
            xc = (x0 + x1) / 2 + vper(0)
            yc = (y0 + y1) / 2 + vper(1)
            Dim a0 As Double = angolo_vettore_(New Double() {x0 - xc, y0 - yc})
            Dim a1 As Double = angolo_vettore_(New Double() {x1 - xc, y1 - yc})
            If raggio > 0 Then
                angIni = a1 : angFin = a0
            Else
                angIni = a0 : angFin = a1
            End If
            If crescente = 1 AndAlso angFin <= angIni Then angFin += 2 * Math.PI
        End Sub

        ''' <summary>
        ''' Widens the limits zmin, zmax, ymin, ymax to take in the arc from (x0, y0) to (x1, y1) of
        ''' radius raggio; with aggiorna = 0 they are set to the arc's own limits.
        ''' </summary>
        Public Shared Sub limitiArcPerDuePunti(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal raggio As Double, _
                                        ByRef zmin As Double, ByRef zmax As Double, ByRef ymin As Double, ByRef ymax As Double, _
                                        Optional ByVal aggiorna As Integer = 1)
            Dim xc, yc, aIni, aFin As Double
            arco_per_due_punti_e_raggio(x0, y0, x1, y1, raggio, xc, yc, aIni, aFin, 1)
            Dim r As Double = Math.Sqrt((x0 - xc) ^ 2 + (y0 - yc) ^ 2)
            If aggiorna = 0 Then
                zmin = x0 : zmax = x0 : ymin = y0 : ymax = y0
            End If
            Dim punti As New List(Of Double())
            punti.Add(New Double() {x0, y0})
            punti.Add(New Double() {x1, y1})
            For k As Integer = 0 To 3
                If vettore_interno_da_angoli_(aIni, aFin, k * Math.PI / 2) = 1 Then
                    punti.Add(New Double() {xc + r * Math.Cos(k * Math.PI / 2), yc + r * Math.Sin(k * Math.PI / 2)})
                End If
            Next
            For Each p As Double() In punti
                zmin = Math.Min(zmin, p(0)) : zmax = Math.Max(zmax, p(0))
                ymin = Math.Min(ymin, p(1)) : ymax = Math.Max(ymax, p(1))
            Next
        End Sub

        ''' <summary>
        ''' The crossings of the line through (x, y) with angle p and the circle of centre (xc, yc)
        ''' and radius raggio: nro points (0, 1 or 2) in xi(), yi(). With doppie = 0 a tangent
        ''' point is not counted.
        ''' </summary>
        Public Shared Sub intersezioni_retta_cerchio(ByVal x As Double, ByVal y As Double, ByVal p As Double, _
                                              ByVal xc As Double, ByVal yc As Double, ByVal raggio As Double, _
                                              ByVal xi() As Double, ByVal yi() As Double, ByRef nro As Integer, _
                                              Optional ByVal doppie As Integer = 1)
            Dim dx As Double = Math.Cos(p), dy As Double = Math.Sin(p)
            Dim t0 As Double = (xc - x) * dx + (yc - y) * dy
            Dim xm As Double = x + t0 * dx, ym As Double = y + t0 * dy
            Dim d2 As Double = (xm - xc) ^ 2 + (ym - yc) ^ 2
            Dim h2 As Double = raggio * raggio - d2
            nro = 0
            If h2 < -NULLOLOC_geometria Then Exit Sub
            If Math.Abs(h2) <= NULLOLOC_geometria Then
                If doppie = 0 Then Exit Sub
                nro = 1
                xi(0) = xm : yi(0) = ym
                Exit Sub
            End If
            Dim h As Double = Math.Sqrt(h2)
            nro = 2
            xi(0) = xm - h * dx : yi(0) = ym - h * dy
            xi(1) = xm + h * dx : yi(1) = ym + h * dy
        End Sub

        ''' <summary>
        ''' The crossings of two circles: nro points (0, 1 or 2) in xi(), yi().
        ''' </summary>
        Public Shared Sub intersezioni_cerchi(ByVal x1 As Double, ByVal y1 As Double, ByVal r1 As Double, _
                                       ByVal x2 As Double, ByVal y2 As Double, ByVal r2 As Double, _
                                       ByVal xi() As Double, ByVal yi() As Double, ByRef nro As Integer)
            Dim d As Double = Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
            nro = 0
            If d < NULLOLOC_geometria OrElse d > r1 + r2 + NULLOLOC_geometria OrElse d < Math.Abs(r1 - r2) - NULLOLOC_geometria Then Exit Sub
            Dim a As Double = (r1 * r1 - r2 * r2 + d * d) / (2 * d)
            Dim h As Double = Math.Sqrt(Math.Max(r1 * r1 - a * a, 0))
            Dim xm As Double = x1 + a * (x2 - x1) / d, ym As Double = y1 + a * (y2 - y1) / d
            If h <= NULLOLOC_geometria Then
                nro = 1
                xi(0) = xm : yi(0) = ym
                Exit Sub
            End If
            nro = 2
            xi(0) = xm + h * (y2 - y1) / d : yi(0) = ym - h * (x2 - x1) / d
            xi(1) = xm - h * (y2 - y1) / d : yi(1) = ym + h * (x2 - x1) / d
        End Sub

    End Class
End Namespace

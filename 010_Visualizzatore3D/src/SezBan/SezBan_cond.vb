' Computes geometry for plane cross-sections made of closed contours. Each contour is stored as Z
' and Y coordinates in two-dimensional arrays indexed by contour and vertex, with a vertex count
' per contour. A per-vertex radius turns the edge from that vertex to the next (the last vertex
' wraps to the first) into a circular arc, and the sign of the radius sets the arc's direction.
' datiArco is the shared core: from the chord and the radius it finds the centre, the start angle
' and an angular step. caratteristiche_geometriche uses these to integrate area, centroid and
' extents over arcs, and creaSezioneEsplosa uses them to replace each arc with polygon points.
' presenzadiarchiinsezione and sezesp_vertice_raccordato_ detect arcs in the original section and
' in the exploded one respectively.
Imports System.Math
Imports Visualizzatore3D.v2d.op_vett_piani_cond
Imports Visualizzatore3D.VarBan.VarieBanali
Imports Visualizzatore3D.VarBan.TestoBanale
Imports System.Diagnostics.Debug
Namespace SezBan
Module SezBan_cond
    ''' <summary>
    ''' Tolerance used across the module: radii, z-differences of segments and the total area at or
    ''' below it are treated as zero.
    ''' </summary>
    Const NULLOLOC_generico As Double = 1.0E-7
    Const NULLOLOC_geometria As Double = 1.0E-7
    Const NULLOLOC_angolo As Double = 0.0000001
    '-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O
    Public Sub presenzadiarchiinsezione(ByVal nroCon_ori As Integer, ByVal nroVer_ori() As Integer, ByVal Rver_ori(,) As Double, ByRef archiinsezione As Integer, Optional ByVal archiincontorno() As Integer = Nothing)
        '--------------------------------------------------------------------------------------------
        'VERIFICA SE SONO PRESENTI ARCHI NELLA SEZIONE (METTI IN ARCHIINCONTORNO=1 IL CONTORNO CON ARCHI)
        '--------------------------------------------------------------------------------------------
        Dim i As Integer, j As Integer
        '
        archiinsezione = 0
        ' Every contour is scanned even after an arc is found, so archiincontorno gets its own
        ' flag for each contour, while archiinsezione becomes 1 as soon as any radius exceeds the
        ' tolerance.
        For i = 0 To nroCon_ori - 1
            If Not IsNothing(archiincontorno) Then
                archiincontorno(i) = 0
            End If
            For j = 0 To nroVer_ori(i) - 1
                If Abs(Rver_ori(i, j)) > NULLOLOC_generico Then
                    If Not IsNothing(archiincontorno) Then
                        archiincontorno(i) = 1
                    End If
                    ' Exit For leaves only the vertex loop of the current contour, since one arc
                    ' is enough to mark it.
                    archiinsezione = 1 : Exit For
                End If
            Next
        Next
    End Sub
    '-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O
    Public Function sezesp_vertice_raccordato_(ByVal nroCon_esp As Integer, ByVal nroVer_esp() As Integer, ByVal Resp_esp(,) As Double, ByVal puncon As Integer, ByVal punver As Integer) As Integer
        '-----------------------------------------------------------------
        'VERIFICA SE IL VERTICE SPECIFICATO E' CON RACCORDO
        'RITORNA 1 SE IL VERTICE ESAMINATO E' CON RACCORDO
        '-----------------------------------------------------------------
        If Abs(Resp_esp(puncon, punver)) > NULLOLOC_generico Then
            sezesp_vertice_raccordato_ = 1 : Exit Function
        End If
        ' Otherwise the neighbours decide, found through punverCiclico_ for punver - 1 and punver
        ' + 1; a zero radius on the previous vertex means this vertex does not continue an arc.
        If Abs(Resp_esp(puncon, punverCiclico_(punver - 1, nroVer_esp(puncon)))) < NULLOLOC_generico Then
            sezesp_vertice_raccordato_ = 0 : Exit Function
        End If
        ' Equal radii on the previous and next vertices mean the vertex sits inside one
        ' discretized arc, matching how creaSezioneEsplosa writes the radius into Resp_des; e.g.
        ' previous 5, own 0, next 5 returns 1, while previous 5, next 0 returns 0.
        If Abs(Resp_esp(puncon, punverCiclico_(punver - 1, nroVer_esp(puncon))) - Resp_esp(puncon, punverCiclico_(punver + 1, nroVer_esp(puncon)))) < NULLOLOC_generico Then
            sezesp_vertice_raccordato_ = 1 : Exit Function
        End If
        sezesp_vertice_raccordato_ = 0 : Exit Function
    End Function
    '-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O
    Sub caratteristiche_geometriche(ByVal nroCon_sez As Integer, ByVal nroVer_sez() As Integer, ByVal Zver_sez(,) As Double, ByVal Yver_sez(,) As Double, _
            Optional ByVal Rver_sez(,) As Double = Nothing, Optional ByVal Acon_sez() As Double = Nothing, Optional ByRef Atot_sez As Double = Nothing, Optional ByRef Zbar_sez As Double = Nothing, Optional ByRef Ybar_sez As Double = Nothing, _
            Optional ByVal ZminCon_sez() As Double = Nothing, Optional ByVal ZmaxCon_sez() As Double = Nothing, Optional ByRef ZminTot_sez As Double = Nothing, Optional ByRef ZmaxTot_sez As Double = Nothing, _
            Optional ByVal YminCon_sez() As Double = Nothing, Optional ByVal YmaxCon_sez() As Double = Nothing, Optional ByRef YminTot_sez As Double = Nothing, Optional ByRef YmaxTot_sez As Double = Nothing)
        '-------------------------------
        'CALCOLO CARATTERISTICHE GEOMETRICHE DELLA SEZIONE
        '-------------------------------
        Dim ai As Double, aa As Double, sommatoriaarea As Double, sommatoriaareaZ As Double, sommatoriaareaY As Double, sommaarea As Double
        Dim puncon As Integer, punver As Integer, ninterv As Integer, punint As Integer, ritorno As Integer
        Dim angololdoini As Double, angololdodelta As Double, yc As Double, zc As Double, Zint0 As Double, Yint0 As Double, Zint1 As Double, Yint1 As Double
        Dim raggio As Double, alfa As Double, lunghezza As Double
        Dim ZminCon As Double, ZmaxCon As Double, YminCon As Double, YmaxCon As Double
        '
        'INIZIALIZZAZIONE GENERALE
        '
        sommatoriaareaZ = 0 : sommatoriaareaY = 0 : Atot_sez = 0
        ' Totals are seeded from the first vertex of contour 0, so at least one contour with one
        ' vertex is required.
        ZminTot_sez = Zver_sez(0, 0) : ZmaxTot_sez = Zver_sez(0, 0)
        YminTot_sez = Yver_sez(0, 0) : YmaxTot_sez = Yver_sez(0, 0)
        '
        'CORPO PRINCIPALE
        '
        '
        'CICLO SUI CONTORNI
        '
        For puncon = 0 To nroCon_sez - 1
            '
            'INIZIALIZZAZIONE CONTORNO CORRENTE
            '
            sommaarea = 0.0# : ZmaxCon = Zver_sez(puncon, 0) : ZminCon = Zver_sez(puncon, 0) : YmaxCon = Yver_sez(puncon, 0) : YminCon = Yver_sez(puncon, 0)
            '
            'CICLO SUI VERTICI
            '
            For punver = 0 To nroVer_sez(puncon) - 1
                '
                '--------
                'GESTIONE ARCO
                '--------
                '
                'CALCOLO DATI ARCO
                '
                If punver = nroVer_sez(puncon) - 1 Then
                    ' End vertex of the edge; the last vertex closes the contour back to vertex 0.
                    punint = 0
                Else
                    punint = punver + 1
                End If
                ' Default of one straight chord, replaced only when datiArco sets up a real arc.
                ninterv = 1
                If Not IsNothing(Rver_sez) Then
                    If Abs(Rver_sez(puncon, punver)) > NULLOLOC_generico Then
                        lunghezza = lunghezza_segmento_piano_(Zver_sez(puncon, punver), Yver_sez(puncon, punver), Zver_sez(puncon, punint), Yver_sez(puncon, punint))
                        ' An arc is used only when the radius can span the chord (|R| at least
                        ' half its length); a shorter nonzero radius leaves the edge straight.
                        ' datiArco is asked for steps of about 2 units of arc length, clamped to
                        ' 50..100, so curved edges are integrated as 50 to 100 chords.
                        If Abs(Rver_sez(puncon, punver)) >= lunghezza / 2.0# Then
                            Call datiArco(Zver_sez(puncon, punver), Yver_sez(puncon, punver), Zver_sez(puncon, punint), Yver_sez(puncon, punint), Rver_sez(puncon, punver), zc, yc, , , 1, angololdoini, angololdodelta, ninterv, 2, 100, 50)
                        End If
                    End If
                End If
                '
                'IMPOSTA CORDINATE ESTREMI ARCO
                '
                If ninterv = 1 Then
                    ' punint is reused below as the step counter, so the straight edge's end point
                    ' must be copied before the loop overwrites it.
                    Zint0 = Zver_sez(puncon, punver) : Yint0 = Yver_sez(puncon, punver)
                    Zint1 = Zver_sez(puncon, punint) : Yint1 = Yver_sez(puncon, punint)
                Else
                    ' For arcs the end points are computed per step from the centre zc, yc and the
                    ' angles from datiArco; the radius sign already acted there, hence Abs below.
                    raggio = Rver_sez(puncon, punver)
                End If
                For punint = 0 To ninterv - 1
                    If ninterv > 1 Then
                        ' Step punint runs from angle aini + punint*delta to the next one, so
                        ' consecutive chords share end points.
                        alfa = angololdoini + angololdodelta * punint
                        Zint0 = zc + Abs(raggio) * Cos(alfa) : Yint0 = yc + Abs(raggio) * Sin(alfa)
                        alfa = angololdoini + angololdodelta * (punint + 1)
                        Zint1 = zc + Abs(raggio) * Cos(alfa) : Yint1 = yc + Abs(raggio) * Sin(alfa)
                    End If
                    ' A segment with no extent in z adds nothing to integrals taken over z, and
                    ' skipping it avoids dividing by zero in the slope.
                    If Abs(Zint0 - Zint1) > NULLOLOC_generico Then
                        ' The segment is written as y = ai*z + aa, and each sum below is the exact
                        ' integral over z from Zint0 to Zint1: of y (area), of y²/2
                        ' (sommatoriaareaZ) and of z*y (sommatoriaareaY).
                        ai = (Yint1 - Yint0) / (Zint1 - Zint0) : aa = Yint0 - Zint0 * ai
                        'CALCOLO CARATTERISTICHE GEOMETRICHE
                        'CALCOLO AREA
                        lunghezza = ai * (Zint1 ^ 2 - Zint0 ^ 2) / 2.0# + aa * (Zint1 - Zint0) : sommaarea = sommaarea + lunghezza
                        'CALCOLO Z BARICENTRICA
                        lunghezza = ai ^ 2 * (Zint1 ^ 3 - Zint0 ^ 3) / 6.0# + ai * aa * (Zint1 ^ 2 - Zint0 ^ 2) / 2.0# + aa ^ 2 * (Zint1 - Zint0) / 2.0# : sommatoriaareaZ = sommatoriaareaZ + lunghezza
                        'CALCOLO Y BARICENTRICA
                        lunghezza = ai * (Zint1 ^ 3 - Zint0 ^ 3) / 3.0# + aa * (Zint1 ^ 2 - Zint0 ^ 2) / 2.0# : sommatoriaareaY = sommatoriaareaY + lunghezza
                    End If
                    'CALCOLO INTERVALLI DI VARIAZIONE GEOMETRICA
                    ZminCon = Min(ZminCon, Zint1) : ZmaxCon = Max(ZmaxCon, Zint1)
                    ' Only end points are tested; because the contour closes, every vertex and arc
                    ' point is an end point once, and the first vertex seeded the extents.
                    YminCon = Min(YminCon, Yint1) : YmaxCon = Max(YmaxCon, Yint1)
                Next
                '
            Next
            'CORREZIONE AREA
            If Not IsNothing(Acon_sez) Then
                ' Acon_sez receives the signed contour area; the order (0,0),(0,1),(1,1),(1,0)
                ' gives +1 while the reverse order gives -1, so contours run in opposite
                ' directions subtract in Atot_sez.
                Acon_sez(puncon) = sommaarea
            End If
            Atot_sez = Atot_sez + sommaarea
            '
            'VERIFICA INTERVALLI DI VARIAZIONE GEOMETRICA
            ' 
            If Not IsNothing(ZminCon_sez) Then ZminCon_sez(puncon) = ZminCon
            If Not IsNothing(ZmaxCon_sez) Then ZmaxCon_sez(puncon) = ZmaxCon
            If Not IsNothing(YminCon_sez) Then YminCon_sez(puncon) = YminCon
            If Not IsNothing(YmaxCon_sez) Then YmaxCon_sez(puncon) = YmaxCon
            ZminTot_sez = Min(ZminTot_sez, ZminCon) : ZmaxTot_sez = Max(ZmaxTot_sez, ZmaxCon)
            YminTot_sez = Min(YminTot_sez, YminCon) : YmaxTot_sez = Max(YmaxTot_sez, YmaxCon)
        Next
        If Atot_sez > NULLOLOC_generico Then
            ' The z*y integral gives Zbar and the y²/2 integral gives Ybar; for the unit square
            ' above both sums are 0.5, so the centroid is (0.5, 0.5).
            Zbar_sez = sommatoriaareaY / Atot_sez
            Ybar_sez = sommatoriaareaZ / Atot_sez
        Else
            ' A total area not above the tolerance, negative ones included, yields a centroid of
            ' 0, 0.
            Zbar_sez = 0 : Ybar_sez = 0
        End If
        '
    End Sub
    '-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O
    Sub creaSezioneEsplosa(ByVal nroCon_ori As Integer, ByVal nroVer_ori() As Integer, ByVal Zver_ori(,) As Double, ByVal Yver_ori(,) As Double, ByVal Rver_ori(,) As Double, _
                            ByRef nroCon_des As Integer, ByVal nroVer_des() As Integer, ByVal Zver_des(,) As Double, ByVal Yver_des(,) As Double, ByRef ritorno As Integer, _
                            Optional ByVal visualizzaerrore As Integer = 1, Optional ByVal distanzamaxarchi As Double = 2.0#, Optional ByVal sudmaxarc As Integer = 20, Optional ByVal sudminarc As Integer = 5, _
                            Optional ByVal nroset_come As Integer = 0, Optional ByVal nset_ori(,) As Integer = Nothing, Optional ByVal Resp_des(,) As Double = Nothing)
        '--------------------------------------------------------------------------
        'CONSERVA LA SEZIONE ORIGINALE PERCHE' VENGA AGGIUNTA UNA LINEA POLIGONALE NEL VERSO DELLE Y - CORRISPONDENTE AD UN ARCO - ogni N2 lati nei vertici della pol. orig.
        'CONTENTENENTE LA DISCRETIZZAZIONE DEGLI ARCHI DI CIRCOLO ADIACENTI A TALI VERTICI
        '--------------------------------------------------------------------------
        Dim puncon As Integer, punver As Integer, punver2 As Integer, errore As Integer, punint As Integer
        Dim lunghezza As Double, angolo As Double, angolo_param As Double, deltaangolo_param As Double, deltaangolo As Double
        Dim xc As Double, yc As Double
        Dim ninterv As Integer
        Dim msg_error() As String
        '
        ritorno = 1 : nroCon_des = nroCon_ori
        ' Destination arrays are passed ByVal but, being arrays, are filled for the caller; each
        ' contour keeps its index and its vertex count is rebuilt from zero.
        For puncon = 0 To nroCon_ori - 1
            '
            nroVer_des(puncon) = 0
            For punver = 0 To nroVer_ori(puncon) - 1
                If punver = nroVer_ori(puncon) - 1 Then
                    punver2 = 0
                Else
                    punver2 = punver + 1
                End If
                lunghezza = lunghezza_segmento_piano_(Zver_ori(puncon, punver), Yver_ori(puncon, punver), Zver_ori(puncon, punver2), Yver_ori(puncon, punver2))
                ' A nonzero radius shorter than half the chord (less the tolerance) cannot join
                ' the two vertices, so the routine stops with ritorno = 0, optionally after a
                ' message naming contour and vertex counted from 1.
                If Abs(Rver_ori(puncon, punver)) > NULLOLOC_generico AndAlso Abs(Rver_ori(puncon, punver)) < lunghezza / 2.0# - NULLOLOC_generico Then
                    If visualizzaerrore = 1 Then
                        ReDim msg_error(4)
                        msg_error(0) = "Raggio arco non compatibile (contorno " : msg_error(1) = Str(puncon + 1) : msg_error(2) = " - vertice " : msg_error(3) = Str(punver + 1) : msg_error(4) = ")."
                        MsgBox(String.Concat(msg_error), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SEZIONE - GESTIONE ARCHI")
                    End If
                    ritorno = 0 : Exit Sub
                End If
                ' With nroset_come = 1 the count stored in nset_ori is passed negated, which
                ' datiArco takes as a fixed step count; otherwise the count follows
                ' distanzamaxarchi within sudminarc..sudmaxarc and is recorded in nset_ori, so a
                ' later call can repeat the same subdivision.
                If nroset_come = 1 Then
                    Call datiArco(Zver_ori(puncon, punver), Yver_ori(puncon, punver), Zver_ori(puncon, punver2), Yver_ori(puncon, punver2), Rver_ori(puncon, punver), xc, yc, , , 1, angolo_param, deltaangolo_param, ninterv, 2, -nset_ori(puncon, punver), 5)
                Else
                    Call datiArco(Zver_ori(puncon, punver), Yver_ori(puncon, punver), Zver_ori(puncon, punver2), Yver_ori(puncon, punver2), Rver_ori(puncon, punver), xc, yc, , , 1, angolo_param, deltaangolo_param, ninterv, distanzamaxarchi, sudmaxarc, sudminarc)
                    If Not IsNothing(nset_ori) Then nset_ori(puncon, punver) = ninterv
                End If
                ' datiArco returns ninterv = 0 for a zero radius, so straight edges take the Else
                ' branch and copy the original vertex.
                If ninterv > 0 Then
                    ' Steps 0 to ninterv - 1 are emitted: step 0 is the edge's start vertex, and
                    ' the arc's end is left out because it is the next edge's start vertex; e.g.
                    ' ninterv = 4 adds four points.
                    For punint = 0 To ninterv - 1
                        angolo = angolo_param + deltaangolo_param * punint
                        ' If incrIndice_ returns 0 the routine stops with ritorno = 0, leaving the
                        ' contours filled so far; the point goes in the last counted slot
                        ' nroVer_des(puncon) - 1.
                        ritorno = incrIndice_(nroVer_des(puncon), UBound(Zver_des, 2), "vertici esplosi", 1, 0)
                        If ritorno = 0 Then Exit Sub
                        Zver_des(puncon, nroVer_des(puncon) - 1) = xc + Abs(Rver_ori(puncon, punver)) * Cos(angolo)
                        Yver_des(puncon, nroVer_des(puncon) - 1) = yc + Abs(Rver_ori(puncon, punver)) * Sin(angolo)
                        ' Arc points after the first carry the radius, which
                        ' sezesp_vertice_raccordato_ compares; the first point, the original
                        ' vertex, is not written here.
                        If Not IsNothing(Resp_des) And punint > 0 Then Resp_des(puncon, nroVer_des(puncon) - 1) = Rver_ori(puncon, punver)
                    Next
                Else
                    ritorno = incrIndice_(nroVer_des(puncon), UBound(Zver_des, 2), "vertici esplosi", 1, 0)
                    If ritorno = 0 Then Exit Sub
                    Zver_des(puncon, nroVer_des(puncon) - 1) = Zver_ori(puncon, punver) : Yver_des(puncon, nroVer_des(puncon) - 1) = Yver_ori(puncon, punver)
                    ' Straight vertices are marked with radius 0.
                    If Not IsNothing(Resp_des) Then Resp_des(puncon, nroVer_des(puncon) - 1) = 0
                End If
            Next
            '
        Next
    End Sub
    '-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O
    Sub datiArco(ByVal z0 As Double, ByVal y0 As Double, ByVal z1 As Double, ByVal y1 As Double, ByVal raggio As Double, ByRef zc As Double, ByRef yc As Double, _
                    Optional ByRef a0 As Double = Nothing, Optional ByRef a1 As Double = Nothing, _
                    Optional ByVal infosudd As Integer = Nothing, Optional ByRef aini As Double = Nothing, Optional ByRef aset As Double = Nothing, Optional ByRef nset As Integer = Nothing, _
                    Optional ByVal dismaxarc As Double = 2, Optional ByVal sudmaxarc As Integer = 20, Optional ByVal sudminarc As Integer = 5)
        '--------------------------------------------------------------------
        'IMPOSTA INTERVENTI PER ARCO CIRCOLARE
        '--------------------------------------------------------------------
        Dim somc As Integer, ritorno As Integer, semi_sub As Double, errore As Integer
        Dim ang_segm As Double, ang_radcc(1) As Double, segm(1) As Double, radcc(1) As Double, temp As Double
        '
        If Abs(raggio) < NULLOLOC_generico Then nset = 0 : Exit Sub
        'IMPOSTA OFFSET NULLO
        If raggio < 0.0# Then somc = 0 : raggio = -raggio : temp = z0 : z0 = z1 : z1 = temp : temp = y0 : y0 = y1 : y1 = temp Else somc = 1 'SOMMA
        '
        'CALCOLO SOTTO-MATRICE ROTAZIONE E VETTORE PER ESPLOSIONE
        'CALCOLO DATI GEOMETRICI SEGMENTO E RADIALE
        '
        vettore_da_segmento(z0, y0, z1, y1, segm)
        ' For a negative radius the endpoints were swapped just above, so all later steps work on
        ' the reversed chord and somc = 0 records the swap.
        semi_sub = lunghezza_segmento_piano_(z0, y0, z1, y1) / 2.0#
        Call fissa_lunghezza_vettore(segm, semi_sub, errore)
        Call vettoreortogonale(segm, radcc)
        Call invertiversovettore(radcc)
        ' The centre lies on the chord's perpendicular through its midpoint at distance sqrt(R² -
        ' (L/2)²); e.g. chord 10 and R = 13 give 12. Abs keeps the root real when rounding puts R
        ' slightly below L/2.
        semi_sub = Sqrt(Abs(raggio * raggio - semi_sub * semi_sub))
        Call fissa_lunghezza_vettore(radcc, semi_sub, errore)
        'CALCOLO DI XC, YC
        Call puntopiuvettore(z0, y0, zc, yc, segm)
        Call puntopiuvettore(zc, yc, zc, yc, radcc)
        'CALCOLO ANGOLO INI E DELTA ANGOLO ARCO ELEMENTARE
        Call vettore_da_segmento(zc, yc, z1, y1, segm)
        Call vettore_da_segmento(zc, yc, z0, y0, radcc)
        ' a0 is the angle of the centre-to-z1 vector and a1 of the centre-to-z0 vector, both after
        ' any swap.
        a0 = angolo_vettore_(segm)
        a1 = angolo_vettore_(radcc)
        ' With infosudd = 0, the default, only the centre and the two angles are produced, and
        ' aini, aset and nset are left untouched.
        If infosudd = 0 Then Exit Sub
        aset = a1 - a0
        ' The sweep from a0 to a1 is made non-negative by adding a full turn.
        If aset < 0.0# Then aset = aset + Pi * 2.0#
        ' A negative sudmaxarc fixes the step count at its absolute value, bypassing the length
        ' rule.
        If sudmaxarc < 0 Then
            nset = Abs(sudmaxarc)
        Else
            ' semi_sub now holds the angle subtended by an arc of length dismaxarc; e.g. R = 10
            ' and dismaxarc = 2 give 0.2 rad, and a sweep of π gives Round(15.71) + 1 = 17 steps,
            ' within the default 5..20.
            semi_sub = dismaxarc / Abs(raggio)
            nset = Round(aset / semi_sub) + 1
            If nset > sudmaxarc Then
                nset = sudmaxarc
            ElseIf nset < sudminarc Then
                nset = sudminarc
            End If
        End If
        ' Positive radius: start at a1, the first vertex's angle, and step back by aset/nset to
        ' reach a0. Negative radius: after the swap a0 is the original first vertex, so steps go
        ' forward. In both cases points start at the original first vertex, and the sign only sets
        ' the direction.
        If somc = 1 Then aini = a1 : aset = -aset / nset Else aini = a0 : aset = aset / nset
    End Sub
    '-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O-O
End Module
End Namespace

' Builds and edits cross-sections stored in sezioni_database objects, and derives their geometric
' properties. A section is a set of contours of Z/Y vertices, and each vertex has a signed radius
' that turns the side leaving it into an arc. se3_creaSezioneEsplosa splits every arc into short
' chords through se3_datiArco and writes the resulting polygons into the module-level se4_ arrays.
' se3_sezione_limiti then reads those arrays to compute extents, perimeters, signed areas,
' centroids and second moments, so each explosion overwrites the shared arrays with the last
' section processed. Standard rectangular and circular shapes are generated, centred and measured
' in one pass, while translation, rounding, vertex and contour edits change only the stored
' geometry. Comparison, symmetry and lookup helpers use the stored geometry and derived values,
' and three helpers find where sides and arcs offset by a distance meet.
Option Strict Off
Option Explicit On

Imports System.Math
Imports p_leggi3D.leggi3D
Imports VarBan.VarieBanali
Imports v2d.op_vett_piani_cond
Imports p_calsez.calcsez
Imports p_genPar.genpar
Imports p_gest.gest.Gestionale
Imports p_gest
Imports p_calsez

Module sezioni_varie
    ''' <summary>
    ''' Tolerance for input checks, rotation-angle tests and placement shifts: values below it count
    ''' as zero.
    ''' </summary>
    Private Const NULLOLOC_generico As Double = 0.0000001 'da usare quando piccola
    ''' <summary>
    ''' Tolerance for geometric tests: zero radii, zero areas, sides with no Z change, and the
    ''' coordinate matches used by the equality and symmetry checks.
    ''' </summary>
    Private Const NULLOLOC_geometria As Double = 0.0000001 'da usare per ricavare le geometrie 
    ''' <summary>
    ''' Target chord length when an arc is split: se3_datiArco divides it by the radius to get the
    ''' angle per chord, e.g. 2 / 10 = 0.2 rad on a radius of 10.
    ''' </summary>
    Private Const DISTANZAMAXARCHI As Double = 2 '2cm lunghezza massima di un segmento per la poligonalizzazione
    ''' <summary>
    ''' Upper and lower caps on the chord count per arc, applied after the length-based count, so a
    ''' tiny arc still gets 5 chords and a large one never more than 20.
    ''' </summary>
    Private Const SUDDMAXARCHI As Integer = 20
    Private Const SUDDMINARCHI As Integer = 5

#Region "Costantri per definizione NroMax vertici: contorni - elementi - punti di stampa poligonale "
    ''' <summary>
    ''' Bound of the contour index; VB array bounds are inclusive, so arrays declared with it have
    ''' SE1002 + 1 slots.
    ''' </summary>
    Public Const SE1002 = 10 '10 contorni  
    ''' <summary>
    ''' Limit passed to incrIndice_ when a vertex is added to a stored contour.
    ''' </summary>
    Public Const SE1003 = 100 'vertici contorni
    ''' <summary>
    ''' Limit passed to incrIndice_ for exploded vertices, which outnumber stored ones because each
    ''' arc becomes up to SUDDMAXARCHI chords.
    ''' </summary>
    Public Const SE1004 = 300 'vertici contorni dopo Esplosione archi e poligonalizzazione
#End Region


    '###########################################################
    '#       SEZIONE ESPLOSA
    '###########################################################

    ' esploso della sezione effettuato nella routine
    '       Public Sub se3_creaSezioneEsplosa
    ' scrive nelle variabili qua sotto le coordinate della sezione con gli archi spezzati in segmenti.

    Public se4_nroCoE As Integer
    ''' <summary>
    ''' Placement rule read by se3_poszionaSezione: 0 centres the Y extent on zero, 1 moves ymax to
    ''' zero, and any other value moves ymin to zero.
    ''' </summary>
    Public se0_origineY As Integer = 0 '0=centro, 1=a destra - 2=a sinistra

    ''' <summary>
    ''' Per-contour vertex counts of the exploded polygons written by se3_creaSezioneEsplosa;
    ''' se4_nroCoE says how many contours are valid.
    ''' </summary>
    Public se4_nroVeE(SE1002) As Integer
    ''' <summary>
    ''' The two slots beyond SE1004 receive copies of the first two exploded vertices
    ''' (se3_assegnaPuntiEsterni), so loops can read one or two places past the last vertex without
    ''' wrapping the index.
    ''' </summary>
    Public se4_ZveE(SE1002, SE1004 + 2), se4_YveE(SE1002, SE1004 + 2) As Double
    ''' <summary>
    ''' Closes each exploded contour by copying vertices 0 and 1 into slots n and n + 1.
    ''' se3_sezione_limiti needs slot n to form the last side, from vertex n - 1 back to vertex 0,
    ''' so this must run after every explosion.
    ''' </summary>
    Public Sub se3_assegnaPuntiEsterni()
        Dim Ind As Integer
        For Ind = 0 To se4_nroCoE - 1
            se4_ZveE(Ind, se4_nroVeE(Ind)) = se4_ZveE(Ind, 0)
            se4_ZveE(Ind, se4_nroVeE(Ind) + 1) = se4_ZveE(Ind, 1)
            se4_YveE(Ind, se4_nroVeE(Ind)) = se4_YveE(Ind, 0)
            se4_YveE(Ind, se4_nroVeE(Ind) + 1) = se4_YveE(Ind, 1)
        Next Ind

    End Sub
    ''' <summary>
    ''' Returns the exploded Z of a vertex index that may be one contour length past either end,
    ''' wrapped through se5_PunVeRagionato; se5_Yve_ does the same for Y.
    ''' </summary>
    Public Function se5_Zve_(ByVal puncon As Integer, ByVal punver As Integer) As Double
        se5_PunVeRagionato(puncon, punver)
        se5_Zve_ = se4_ZveE(puncon, punver)
    End Function

    Public Function se5_Yve_(ByVal puncon As Integer, ByVal punver As Integer) As Double
        se5_PunVeRagionato(puncon, punver)
        se5_Yve_ = se4_YveE(puncon, punver)
    End Function

    ''' <summary>
    ''' Wraps a vertex index by a single period of the exploded contour. With 6 vertices, 7 becomes
    ''' 1 and -1 becomes 5, but 13 becomes 7, so indexes must stay within -n to 2n - 1.
    ''' </summary>
    Public Sub se5_PunVeRagionato(ByVal puncon As Integer, ByRef punver As Integer)
        If punver > se4_nroVeE(puncon) - 1 Then
            punver = punver - se4_nroVeE(puncon)
        ElseIf punver < 0 Then
            punver = punver + se4_nroVeE(puncon)
        End If
    End Sub


    ''' <summary>
    ''' Finds the centre of the arc joining two points with a signed radius. When infosudd is
    ''' non-zero, it also finds the start angle, the angular step and the chord count used to split
    ''' the arc. aini always points toward the point passed as z0, y0, so chords generated from it
    ''' start at that vertex and stop one step short of the other end.
    ''' </summary>
    Public Sub se3_datiArco(ByVal z0 As Double, ByVal y0 As Double, ByVal z1 As Double, ByVal y1 As Double, ByVal raggio As Double, _
                                    ByRef zc As Double, ByRef yc As Double, Optional ByRef a0 As Double = Nothing, Optional ByRef a1 As Double = Nothing, _
                                    Optional ByVal infosudd As Integer = Nothing, Optional ByRef aini As Double = Nothing, _
                                    Optional ByRef aset As Double = Nothing, Optional ByRef nset As Integer = Nothing, _
                                    Optional ByVal dismaxarc As Double = DISTANZAMAXARCHI, Optional ByVal sudmaxarc As Integer = SUDDMAXARCHI, _
                                    Optional ByVal sudminarc As Integer = SUDDMINARCHI)


        Dim verso As Integer
        ' 1 antiorario (raggio>0) ---- 0 orario (raggio<0)

        Dim traspo As Double

        Dim vdir(2) As Double ' vettore direzione da z0,y0 verso z1,y1
        Dim vper(2) As Double ' vettore perp al precedente  verso centro arco da punto di mezzo 

        ' A radius of nearly zero marks a straight side: nset = 0 tells se3_creaSezioneEsplosa to
        ' keep the vertex itself, and no centre is computed.
        If Abs(raggio) < NULLOLOC_geometria Then
            nset = 0
            Exit Sub
        End If

        ' A negative radius is handled by swapping the endpoints and taking its magnitude, so one
        ' centre construction serves both signs; verso records which case applied for the step
        ' sign at the end.
        If raggio < 0 Then
            verso = 0
            raggio = -raggio
            traspo = z0
            z0 = z1
            z1 = traspo
            traspo = y0
            y0 = y1
            y1 = traspo
        Else
            verso = 1
        End If

        ' vdir becomes half the chord, and vper a reversed perpendicular to it of length sqrt(r² -
        ' h²), where h is the half chord; for r = 5 and a chord of 8, h = 4 and the offset is 3.
        vettore_da_segmento(z0, y0, z1, y1, vdir)
        traspo = Lunghezza_Segmento_(z0, y0, z1, y1) / 2
        fissa_lunghezza_vettore(vdir, traspo)
        vettoreortogonale(vdir, vper)
        invertiversovettore(vper)
        ' Abs keeps the root real when the radius is marginally below the half chord;
        ' se3_creaSezioneEsplosa refuses radii clearly below half the side before calling here.
        traspo = Sqrt(Abs(raggio * raggio - traspo * traspo))
        fissa_lunghezza_vettore(vper, traspo)

        ' Centre = first point + half chord (the chord midpoint) + perpendicular offset; zc and yc
        ' are rebuilt from z0, y0, so their incoming values do not matter.
        puntopiuvettore(z0, y0, zc, yc, vdir)
        puntopiuvettore(zc, yc, zc, yc, vper)

        ' The vector variables are reused as centre-to-endpoint vectors: a0 is the angle toward
        ' the second point and a1 toward the first, after any swap.
        vettore_da_segmento(zc, yc, z1, y1, vdir)
        vettore_da_segmento(zc, yc, z0, y0, vper)

        a0 = angolo_vettore_(vdir)
        a1 = angolo_vettore_(vper)

        ' With infosudd = 0, only the centre and the two angles are returned; aini, aset and nset
        ' keep whatever the caller passed.
        If infosudd = 0 Then Exit Sub 'non si vuole ciclo per frammentare seg in archi
        ' traspo becomes the angle subtended by a chord of length dismaxarc. Radius 10 and
        ' dismaxarc 2 give 0.2 rad; a quarter arc spans 1.5708 rad, and 1.5708 / 0.2 = 7.85, which
        ' CInt makes 8, plus 1 is 9. That is inside 5 to 20, so nset = 9 with a step of about
        ' 0.1745 rad.
        traspo = dismaxarc / Abs(raggio) ' lunghezza massima arco per dismaxarc
        ' The span a1 - a0 is brought into 0 to 2π, so an arc crossing the angle seam still gets a
        ' positive span.
        aset = a1 - a0
        If aset < 0 Then aset = aset + 2 * PI
        nset = CInt(aset / traspo) + 1
        If nset > sudmaxarc Then
            nset = sudmaxarc
        ElseIf nset < sudminarc Then
            nset = sudminarc
        End If
        ' The step sign follows the radius sign: a positive radius steps down from a1, a negative
        ' one steps up from a0, and in both cases that is the angle of the original first point.
        If verso = 1 Then
            aini = a1
            aset = -aset / nset
        Else
            aini = a0
            aset = aset / nset
        End If
    End Sub

    ''' <summary>
    ''' Sets every radius of every contour to zero, so all sides become straight; used for
    ''' rectangular sections, whose corners carry no arcs.
    ''' </summary>
    Public Sub se3_annullaRaggi(ByVal ds1 As sezioni_database)
        'annulla raggi per sezioni rettangolari o circolari

        Dim punver, puncon As Integer

        For puncon = 0 To ds1.se2_nroCon - 1
            For punver = 0 To ds1.se2_NroVer(puncon) - 1
                ds1.se2_Rver(puncon, punver) = 0
            Next punver
        Next puncon

    End Sub


    ''' <summary>
    ''' Fills ds1 with a standard shape, then positions it and recomputes its properties. ritorno is
    ''' 1 on success and 0 for an unknown type or a failed property calculation. dim0 is the Z size
    ''' (or the diameter) and dim1 the Y size.
    ''' </summary>
    Public Sub se3_inserisciSezioneStandard(ByVal ds1 As sezioni_database, _
                                                ByVal tipo As String, _
                                                ByRef ritorno As Integer, _
                                                ByVal dim0 As Double, _
                                                Optional ByVal dim1 As Double = 0)
        ritorno = 1
        Dim alfa As Double

        If tipo = "RETTANGOLARE" Then
            ' A dimension that is non-positive or tiny is reported and then replaced by 30, so a
            ' shape is still built rather than the call failing.
            If dim0 < NULLOLOC_generico Or dim1 < NULLOLOC_generico Then
                MsgBox("Dimensione non ammessa.", MsgBoxStyle.Exclamation, "INSERISCI SEZIONE STANDARD")
                If dim0 < NULLOLOC_generico Then dim0 = 30
                If dim1 < NULLOLOC_generico Then dim1 = 30
            End If

            ds1.se2_tipo = "RETTANGOLARE"
            ds1.se2_nroCon = 1
            ds1.se2_NroVer(0) = 4
            ' The corners run (-w/2, h/2), (w/2, h/2), (w/2, -h/2), (-w/2, -h/2). With the area
            ' formula in se3_sezione_limiti this order gives a positive area (30 by 50 gives
            ' +1500), so the contour counts as solid rather than a void.
            ds1.se2_Zver(0, 0) = -dim0 / 2 : ds1.se2_Zver(0, 1) = dim0 / 2 : ds1.se2_Zver(0, 2) = dim0 / 2 : ds1.se2_Zver(0, 3) = -dim0 / 2
            ds1.se2_Yver(0, 0) = dim1 / 2 : ds1.se2_Yver(0, 1) = dim1 / 2 : ds1.se2_Yver(0, 2) = -dim1 / 2 : ds1.se2_Yver(0, 3) = -dim1 / 2
            se3_annullaRaggi(ds1)

        ElseIf tipo = "CIRCOLARE" Then
            If dim0 < NULLOLOC_generico Then
                MsgBox("Dimensione non ammessa.", MsgBoxStyle.Exclamation, "INSERISCI SEZIONE STANDARD")
                dim0 = 30
            End If
            Dim nlati, p As Integer
            ' The circle is stored as four vertices at 90° steps, each with the section radius, so
            ' every side is a quarter arc that se3_creaSezioneEsplosa later splits into chords.
            nlati = 4  'OCCHIO ALLA ROTONDITà SE IMPOSTO 8
            alfa = 2 * Math.PI / nlati
            Dim raggio As Double = dim0 / 2

            ds1.se2_tipo = "CIRCOLARE"
            ds1.se2_nroCon = 1
            ds1.se2_NroVer(0) = nlati
            For p = 0 To nlati - 1
                ' Z uses sine and Y cosine, so the vertices are (0, r), (r, 0), (0, -r), (-r, 0).
                ' Rounding to 3 decimals removes the tiny residues of sin and cos at multiples of
                ' π/2.
                ds1.se2_Zver(0, p) = Math.Round(raggio * Math.Sin(alfa * p), 3)
                ds1.se2_Yver(0, p) = Math.Round(raggio * Math.Cos(alfa * p), 3)
                ds1.se2_Rver(0, p) = raggio
            Next p
        ElseIf tipo = "GENERICA" Then
            ' A generic section keeps its current geometry: only the label changes, and
            ' se3_poszionaSezione below leaves it where it is.
            ds1.se2_tipo = "GENERICA"
        Else
            MsgBox("Sezione non riconosciuta.", MsgBoxStyle.Exclamation, "INSERISCI SEZIONE STANDARD")
            ritorno = 0
            Exit Sub
        End If

        ' Positioning comes before se3_sezione_limiti, so the stored limits, area, centroid and
        ' inertia describe the moved geometry; errors found there are shown (last argument 1).
        se3_poszionaSezione(ds1)
        se3_sezione_limiti(ds1, ritorno, 1)
        If ritorno = 0 Then Exit Sub


    End Sub

    ''' <summary>
    ''' Overload that maps the section's stored type label to its integer code.
    ''' </summary>
    Public Function se3_tipoIntero_(ByVal ds1 As sezioni_database) As Integer
        se3_tipoIntero_ = se3_tipoIntero_(ds1.se2_tipo)
    End Function

    ''' <summary>
    ''' The match ignores case but not spaces, so a label with a leading or trailing space returns
    ''' 99.
    ''' </summary>
    Public Function se3_tipoIntero_(ByVal tipo As String) As Integer

        ' se3_tipoIntero_=0 rettangolare
        ' se3_tipoIntero_=1 circolare
        ' se3_tipoIntero_=99 non riconosciuto

        If LCase(tipo) = "rettangolare" Then
            se3_tipoIntero_ = 0
        ElseIf LCase(tipo) = "circolare" Then
            se3_tipoIntero_ = 1
        Else
            se3_tipoIntero_ = 99
        End If

    End Function


    ''' <summary>
    ''' Normalises the type label, ignoring case and surrounding spaces, to one of the three
    ''' upper-case names; any other text becomes GENERICA.
    ''' </summary>
    Public Sub se3_controllaTipo(ByVal ds1 As sezioni_database)

        If LCase(Trim(ds1.se2_tipo)) = "rettangolare" Then
            ds1.se2_tipo = "RETTANGOLARE"
        ElseIf LCase(Trim(ds1.se2_tipo)) = "circolare" Then
            ds1.se2_tipo = "CIRCOLARE"
        Else
            ds1.se2_tipo = "GENERICA"
        End If

    End Sub

    ''''''''''''''''''''''''''''''''''''''
    '       GESTIONE SEZIONE - SEZIONE STANDARD
    ''''''''''''''''''''''''''''''''''''''

    Public Sub se3_ruotasezione(ByVal ds1 As sezioni_database, ByVal angolo As Double)
        ' Rotates every vertex about the origin (a, b) = (0, 0) by angolo, in radians, rounding to
        ' 4 decimals. Radii are untouched, since a rotation keeps each arc's size and turning
        ' direction. A standard section keeps its type only when the angle is a whole multiple of
        ' π/2; otherwise it becomes GENERICA.
        Dim puncon As Integer
        Dim punver As Integer
        Dim traspo, a1, b1 As Double
        Dim vett(2) As Double
        Dim a, b As Double

        a = 0
        b = 0

        ' Se l'angolo è nullo non eseguiamo
        If Abs(angolo) < NULLOLOC_generico Then Exit Sub

        For puncon = 0 To ds1.se2_nroCon - 1
            For punver = 0 To ds1.se2_NroVer(puncon) - 1
                vettore_da_segmento(a, b, ds1.se2_Zver(puncon, punver), ds1.se2_Yver(puncon, punver), vett)
                ruota_vettore(vett, angolo)
                puntopiuvettore(a, b, a1, b1, vett)
                ds1.se2_Zver(puncon, punver) = Math.Round(a1, 4)
                ds1.se2_Yver(puncon, punver) = Math.Round(b1, 4)
            Next punver
        Next puncon

        If LCase(Trim(ds1.se2_tipo)) = "rettangolare" Then
            ' π/4 gives 0.5, which is not whole, so the type becomes GENERICA. π gives 2, so the
            ' standard shape is rebuilt from ds1.zing_ and ds1.ying_ and measured again; puncon
            ' only serves as the ritorno argument here.
            traspo = (angolo) / (Math.PI / 2)
            If Abs(traspo - Math.Round(traspo)) > NULLOLOC_generico Then
                ds1.se2_tipo = "GENERICA"
            Else
                se3_inserisciSezioneStandard(ds1, "RETTANGOLARE", puncon, ds1.zing_, ds1.ying_)
            End If
        ElseIf LCase(Trim(ds1.se2_tipo)) = "circolare" Then
            traspo = (angolo) / (Math.PI / 2)
            If Abs(traspo - Math.Round(traspo)) > NULLOLOC_generico Then
                ds1.se2_tipo = "GENERICA"
            Else
                se3_inserisciSezioneStandard(ds1, "CIRCOLARE", puncon, ds1.zing_)
            End If

        End If

    End Sub

    Public Sub se3_poszionaSezione(ByVal ds1 As sezioni_database)

        ' Generic sections are never moved; standard ones get their Z extent centred on zero and
        ' their Y extent placed as se0_origineY says.
        If ds1.se2_tipo = "GENERICA" Then Exit Sub

        Dim ymin, ymax As Double
        ymax = ds1.ymax_
        ymin = ds1.ymin_

        Dim zmin, zmax As Double
        zmax = ds1.zmax_
        zmin = ds1.zmin_

        Dim yval As Double
        Dim zval As Double

        ' zmin = -10 and zmax = 30 give a shift of -10, putting the extent at -20 to 20. With
        ' se0_origineY = 1 and ymax = 25, the Y shift is -25, so the top lands on zero.
        zval = -(zmax + zmin) / 2

        If se0_origineY = 0 Then
            yval = -(ymax + ymin) / 2
        ElseIf se0_origineY = 1 Then
            yval = -ymax
        Else
            yval = -ymin
        End If

        ' Nothing is moved when both shifts are below the general tolerance.
        If Abs(yval) < NULLOLOC_generico And Abs(zval) < NULLOLOC_generico Then Exit Sub

        se3_traslaSezione(ds1, zval, yval)

    End Sub

    ''' <summary>
    ''' Adds dz and dy to the stored coordinates only; radii are unaffected by a translation, and
    ''' derived limits and centroid are not refreshed here.
    ''' </summary>
    Public Sub se3_traslaSezione(ByVal ds1 As sezioni_database, ByVal dz As Double, ByVal dy As Double)

        Dim puncon, punver As Integer

        For puncon = 0 To ds1.se2_nroCon - 1
            For punver = 0 To ds1.se2_NroVer(puncon)
                ds1.se2_Zver(puncon, punver) = ds1.se2_Zver(puncon, punver) + dz
                ds1.se2_Yver(puncon, punver) = ds1.se2_Yver(puncon, punver) + dy
            Next punver
        Next puncon

    End Sub


    ''' <summary>
    ''' Rounds stored Z and Y to the given number of decimals (3 by default); radii are not rounded.
    ''' </summary>
    Public Sub se3_arrotondaCoordinate(ByVal ds1 As sezioni_database, Optional ByVal decimali As Integer = 3)

        Dim puncon, punver As Integer

        For puncon = 0 To ds1.se2_nroCon - 1
            For punver = 0 To ds1.se2_NroVer(puncon)
                ds1.se2_Zver(puncon, punver) = Math.Round(ds1.se2_Zver(puncon, punver), decimali)
                ds1.se2_Yver(puncon, punver) = Math.Round(ds1.se2_Yver(puncon, punver), decimali)
            Next punver
        Next puncon

    End Sub

    ''' <summary>
    ''' Reverses the walking order of one contour while keeping vertex 0 first: v0, v1, …, vn-1
    ''' becomes v0, vn-1, …, v1. A radius belongs to the side leaving its vertex, so the radius list
    ''' is reversed and negated; each arc keeps its shape while walked the other way, and the
    ''' contour's signed area in se3_sezione_limiti changes sign.
    ''' </summary>
    Public Sub se3_invertiRotazione(ByVal ds1 As sezioni_database, ByVal puncon As Integer, ByRef ritorno As Integer)
        Dim punver As Integer
        Dim nvret As Integer

        ritorno = 1
        ' Assigning to an Integer rounds, and subtracting 0.0001 keeps an odd count's half from
        ' rounding up to the even number. n = 3 gives 1 rather than 2, which would swap vertices 1
        ' and 2 twice; n = 4 gives 2, swapping 1↔3 and radii 0↔3 and 1↔2.
        nvret = ds1.se2_NroVer(puncon) / 2 - 0.0001

        For punver = 0 To (nvret - 1)
            scambio(ds1.se2_Zver(puncon, punver + 1), ds1.se2_Zver(puncon, ds1.se2_NroVer(puncon) - 1 - punver))
            scambio(ds1.se2_Yver(puncon, punver + 1), ds1.se2_Yver(puncon, ds1.se2_NroVer(puncon) - 1 - punver))
            scambio(ds1.se2_Rver(puncon, punver), ds1.se2_Rver(puncon, ds1.se2_NroVer(puncon) - 1 - punver))
        Next punver

        For punver = 0 To ds1.se2_NroVer(puncon) - 1
            ds1.se2_Rver(puncon, punver) = -ds1.se2_Rver(puncon, punver)
        Next punver

    End Sub

    ''' <summary>
    ''' Makes room after vertex punver. The incrIndice_ result against the SE1003 limit becomes
    ''' ritorno, and zero stops here. The shift runs from the last counted slot down to punver + 1,
    ''' so that slot ends up holding a copy of vertex punver, radius included.
    ''' </summary>
    Public Sub se3_aggiungiVertice(ByVal ds1 As sezioni_database, ByVal puncon As Integer, ByVal punver As Integer, ByRef ritorno As Integer)

        Dim indice As Integer
        ritorno = incrIndice_(ds1.se2_NroVer(puncon), SE1003, "vertici sezione", 1, 0)
        If ritorno = 0 Then Exit Sub
        For indice = ds1.se2_NroVer(puncon) - 1 To punver + 1 Step -1
            ds1.se2_Zver(puncon, indice) = ds1.se2_Zver(puncon, indice - 1)
            ds1.se2_Yver(puncon, indice) = ds1.se2_Yver(puncon, indice - 1)
            ds1.se2_Rver(puncon, indice) = ds1.se2_Rver(puncon, indice - 1)
        Next indice

    End Sub

    ''' <summary>
    ''' Removes vertex punver by moving every later vertex, with its radius, one place back. It
    ''' refuses (ritorno = 0) when the index is past the last vertex or the contour has fewer than 3
    ''' vertices.
    ''' </summary>
    Public Sub se3_eliminaVertice(ByVal ds1 As sezioni_database, ByVal puncon As Integer, ByVal punver As Integer, ByRef ritorno As Integer)

        Dim indice As Integer
        ritorno = 1

        If punver > ds1.se2_NroVer(puncon) - 1 OrElse ds1.se2_NroVer(puncon) < 3 Then
            ritorno = 0
            Exit Sub
        End If

        ds1.se2_NroVer(puncon) -= 1

        For indice = punver To ds1.se2_NroVer(puncon) - 1
            ds1.se2_Zver(puncon, indice) = ds1.se2_Zver(puncon, indice + 1)
            ds1.se2_Yver(puncon, indice) = ds1.se2_Yver(puncon, indice + 1)
            ds1.se2_Rver(puncon, indice) = ds1.se2_Rver(puncon, indice + 1)
        Next indice
    End Sub

    ''' <summary>
    ''' Removes contour puncon by moving each later contour, its count and its vertices, up one
    ''' place. A lone contour is refused with ritorno = 0, so a section never ends up without
    ''' contours.
    ''' </summary>
    Public Sub se3_eliminaContorno(ByVal ds1 As sezioni_database, ByVal puncon As Integer, ByRef ritorno As Integer)

        Dim punver, indice As Integer
        ritorno = 1

        If ds1.se2_nroCon < 2 OrElse puncon > ds1.se2_nroCon - 1 Then
            ritorno = 0
            Exit Sub
        End If

        ds1.se2_nroCon -= 1

        For indice = puncon To ds1.se2_nroCon - 1
            ds1.se2_NroVer(indice) = ds1.se2_NroVer(indice + 1)
            For punver = 0 To ds1.se2_NroVer(indice)
                ds1.se2_Zver(indice, punver) = ds1.se2_Zver(indice + 1, punver)
                ds1.se2_Yver(indice, punver) = ds1.se2_Yver(indice + 1, punver)
                ds1.se2_Rver(indice, punver) = ds1.se2_Rver(indice + 1, punver)
            Next punver
        Next indice

    End Sub

    '################################################################
    '   GESTIONE SEZIONE - ELIMINA SEZIONE
    '################################################################

    Public Sub se3_eliminaSezione(ByVal sb1() As sezioni_database, ByVal punsez As Integer, ByRef nrosez As Integer, ByRef ritorno As Integer)

        ' Deletes section punsez by copying each later section onto the previous one after
        ' decreasing nrosez; the last remaining section cannot be deleted. se3_copiaSezione copies
        ' only stored geometry, so each shifted section is measured again, and the first failure
        ' stops the loop with ritorno = 0 after nrosez has already been lowered.
        Dim nros As Integer

        ritorno = 1

        If punsez > nrosez - 1 OrElse nrosez < 2 Then
            ritorno = 0
            Exit Sub
        End If

        nrosez -= 1
        For nros = punsez To nrosez - 1
            se3_copiaSezione(sb1(nros + 1), sb1(nros))
            se3_sezione_limiti(sb1(nros), ritorno)
            If ritorno = 0 Then Exit Sub
        Next nros
    End Sub

    '################################################################
    '   GESTIONE SEZIONI - VARIE PER GESTIONE SEZIONI
    '################################################################

    Public Sub se3_copiaSezione(ByVal ds1 As sezioni_database, ByVal ds2 As sezioni_database)

        ' copia ds1 in ds2

        Dim puncon, punver As Integer

        ' Copies ds1 into ds2: type, description, counts, coordinates and radii. Limits, areas,
        ' centroids and inertias are not copied, so callers run se3_sezione_limiti on ds2 when
        ' they need them.
        ds2.se2_tipo = ds1.se2_tipo
        ds2.se2_descr = ds1.se2_descr

        ds2.se2_nroCon = ds1.se2_nroCon

        For puncon = 0 To ds2.se2_nroCon - 1
            ds2.se2_NroVer(puncon) = ds1.se2_NroVer(puncon)
            For punver = 0 To ds2.se2_NroVer(puncon) - 1
                ds2.se2_Zver(puncon, punver) = ds1.se2_Zver(puncon, punver)
                ds2.se2_Yver(puncon, punver) = ds1.se2_Yver(puncon, punver)
                ds2.se2_Rver(puncon, punver) = ds1.se2_Rver(puncon, punver)
            Next punver
        Next puncon


    End Sub

    ''' <summary>
    ''' Straight sides add their start vertex and arcs add the points generated from se3_datiArco.
    ''' Each arc found sets the seC_archi flag of its contour and the seS_archi flag of the section.
    ''' </summary>
    Public Sub se3_creaSezioneEsplosa(ByVal ds1 As sezioni_database, ByRef ritorno As Integer, Optional ByVal visualizzaerrore As Integer = 1)
        ' Porta nelle variabili se4_ la sezione esplosa

        ' Gestisce i vertici con raggio

        Dim angolo0, angolodelta As Double
        Dim nip, puncon, punver, nips As Integer
        Dim lato As Double
        Dim zmin, ymin, ris As Double

        ritorno = 1
        ds1.seS_archi = 0
        se4_nroCoE = ds1.se2_nroCon

        For puncon = 0 To ds1.se2_nroCon - 1

            ds1.seC_archi(puncon) = 0
            se4_nroVeE(puncon) = 0

            For punver = 0 To ds1.se2_NroVer(puncon) - 1

                lato = Lunghezza_Segmento_(ds1.Zve_(puncon, punver), ds1.Yve_(puncon, punver), _
                                            ds1.Zve_(puncon, punver + 1), ds1.Yve_(puncon, punver + 1))
                ' A non-zero radius below half its side cannot span it, so the section is rejected
                ' with ritorno = 0; the message appears only when visualizzaerrore is 1. For a
                ' side of 10, any radius with magnitude from just above 0 to just under 5 is
                ' refused.
                If Abs(ds1.se2_Rver(puncon, punver)) > NULLOLOC_geometria And _
                                Abs(ds1.se2_Rver(puncon, punver)) < lato / 2 - NULLOLOC_geometria Then
                    If visualizzaerrore = 1 Then
                        MsgBox("Raggio arco non compatibile - " & _
                                    "il valore viene azzerato (contorno " & Str(puncon + 1) & " - vertice " & Str(punver + 1) & ").", _
                                    MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
                    End If
                    ritorno = 0
                    Exit Sub
                End If

                ' zmin and ymin receive the arc centre here; the two literal zeros take the end
                ' angles, which are not needed, and 1 asks for the subdivision.
                se3_datiArco(ds1.Zve_(puncon, punver), ds1.Yve_(puncon, punver), _
                                ds1.Zve_(puncon, punver + 1), ds1.Yve_(puncon, punver + 1), ds1.se2_Rver(puncon, punver), _
                                zmin, ymin, 0, 0, 1, angolo0, angolodelta, nips)

                ' Point nip lies at angle angolo0 + nip · angolodelta on a circle of radius |R|
                ' around the centre; the arc's end vertex is not added, since it starts the next
                ' side.
                If nips > 0 Then
                    For nip = 0 To nips - 1
                        ris = angolo0 + (angolodelta * nip)
                        ' The point is written at se4_nroVeE - 1 after this call, so the code
                        ' relies on the call having raised the count; a zero result (limit SE1004)
                        ' ends the explosion.
                        ritorno = incrIndice_(se4_nroVeE(puncon), SE1004, "vertici esplosi", 1, 0)
                        If ritorno = 0 Then Exit Sub
                        se4_ZveE(puncon, se4_nroVeE(puncon) - 1) = zmin + (Abs(ds1.se2_Rver(puncon, punver)) * Cos(ris))
                        se4_YveE(puncon, se4_nroVeE(puncon) - 1) = ymin + (Abs(ds1.se2_Rver(puncon, punver)) * Sin(ris))
                    Next nip
                    ds1.seC_archi(puncon) = 1
                    ds1.seS_archi = 1
                Else
                    ritorno = incrIndice_(se4_nroVeE(puncon), SE1004, "vertici esplosi", 1, 0)
                    If ritorno = 0 Then Exit Sub
                    se4_ZveE(puncon, se4_nroVeE(puncon) - 1) = ds1.se2_Zver(puncon, punver)
                    se4_YveE(puncon, se4_nroVeE(puncon) - 1) = ds1.se2_Yver(puncon, punver)
                End If
            Next punver
        Next puncon

        ' The wrap copies are written only after all contours are complete, and are skipped when
        ' the loop has left early with ritorno = 0.
        se3_assegnaPuntiEsterni()
    End Sub

    ''' <summary>
    ''' Returns 1 when (zpun, ypun) lies inside the first exploded contour as judged by
    ''' RegionMember_, otherwise 0. Other contours, voids included, are not tested, a failed
    ''' explosion returns 0, and the call overwrites the shared se4_ arrays.
    ''' </summary>
    Public Function se3_punto_dentro_sezione_(ByVal ds1 As sezioni_database, ByVal zpun As Double, ByVal ypun As Double) As Integer
        Dim n, ritorno As Integer
        Dim zpo(SE1004), ypo(SE1004) As Double

        se3_creaSezioneEsplosa(ds1, ritorno)
        If ritorno = 0 Then Exit Function
        ' The points are copied into arrays starting at index 1, the layout RegionMember_ is given
        ' here.
        For n = 0 To se4_nroVeE(0) - 1
            zpo(n + 1) = se4_ZveE(0, n)
            ypo(n + 1) = se4_YveE(0, n)
        Next n
        If RegionMember_(zpun, ypun, se4_nroVeE(0), zpo, ypo) = 0 Then
            se3_punto_dentro_sezione_ = 0
        Else
            se3_punto_dentro_sezione_ = 1
        End If
    End Function

    ''' <summary>
    ''' Fills ds2 with a copy of ds1 whose vertices are replaced by the points ds1.vertice_interno
    ''' gives for copriferro. Vertices with insside = 0 keep the copied coordinates and radius. An
    ''' arc keeps a radius reduced by copriferro only while its side is longer than 2 · copriferro:
    ''' R = 10 with copriferro 3 gives 7 on a side of 12, but a straight side on a side of 5.
    ''' </summary>
    Public Sub se3_sezione_ridotta(ByVal ds1 As sezioni_database, ByVal ds2 As sezioni_database, ByVal copriferro As Double)

        Dim zv, yv As Double
        Dim n, m, insside As Integer

        se3_copiaSezione(ds1, ds2)
        For n = 0 To ds1.se2_nroCon - 1
            For m = 0 To ds1.se2_NroVer(n) - 1
                ds1.vertice_interno(n, m, copriferro, zv, yv, insside)
                If insside Then
                    ds2.se2_Zver(n, m) = zv
                    ds2.se2_Yver(n, m) = yv
                    If Abs(ds1.se2_Rver(n, m)) > NULLOLOC_geometria AndAlso _
                                ds1.lungh_lato_(n, m) > 2 * copriferro Then
                        ds2.se2_Rver(n, m) = ds1.se2_Rver(n, m) - copriferro
                    Else
                        ds2.se2_Rver(n, m) = 0
                    End If
                End If
            Next m
        Next n
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''
    '       TROVA LIMITI LOCALI E INERZIE
    ''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub se3_sezione_limiti(ByVal ds1 As sezioni_database, ByRef ritorno As Integer, Optional ByVal visualizzaerrore As Integer = 1)
        ' assegna i limiti coordinate e inerzie sezione e contorno
        ' gestisce gli archi con raggio esplodendo la sezione

        Dim i, j As Integer
        ' Explodes ds1, then walks each exploded side (z_j, y_j) → (z_j+1, y_j+1) and sums
        ' closed-form line integrals: signed area Σ (z_j+1 - z_j)(y_j + y_j+1) / 2, first moments
        ' dy and dz, and second moments jzg (of y²) and jyg (of z²). Centroids come from dividing
        ' by the area, and centroidal inertias from the parallel-axis shift.
        Dim d0, d1, t2, t3 As Double
        Dim tt, tt2, tt3, dq, dq2, dq3, zq, zq2, zq3, yq, yq2, yq3 As Double
        Dim ybarraaux, ygaux, zbarraaux, zgaux As Double
        Dim dz, dy, jzg, jyg As Double

        se3_creaSezioneEsplosa(ds1, ritorno, visualizzaerrore)
        If ritorno = 0 Then Exit Sub

        ' Limiti totali e locali
        ds1.seS_zmin = se4_ZveE(0, 0)
        ds1.seS_ymin = se4_YveE(0, 0)
        ds1.seS_zmax = se4_ZveE(0, 0)
        ds1.seS_ymax = se4_YveE(0, 0)
        ds1.seS_pcls = 0
        ds1.seS_Acls = 0

        'inerzia e baricentro cls totali delle due parti, contorno e sezione
        ybarraaux = 0
        ygaux = 0
        zbarraaux = 0
        zgaux = 0

        ' Ciclo sui contorni
        For i = 0 To se4_nroCoE - 1

            ' Inizializza le proprieta locali
            dy = 0 : jzg = 0 : dz = 0 : jyg = 0
            ' Contour limits start at vertex 0 and widen with vertex j + 1 only; the last side
            ' reads slot n, the copy of vertex 0, so every vertex is still visited.
            ds1.seC_zmin(i) = se4_ZveE(i, 0)
            ds1.seC_ymin(i) = se4_YveE(i, 0)
            ds1.seC_zmax(i) = se4_ZveE(i, 0)
            ds1.seC_ymax(i) = se4_YveE(i, 0)
            ds1.seC_Acls(i) = 0
            ds1.seC_pcls(i) = 0

            ' Ciclo sui segmenti in ordine antiorario
            For j = 0 To se4_nroVeE(i) - 1
                t3 = se4_ZveE(i, j)
                d0 = se4_YveE(i, j)
                t2 = se4_ZveE(i, j + 1)
                d1 = se4_YveE(i, j + 1)

                ' Limiti locali

                ds1.seC_zmin(i) = Min(ds1.seC_zmin(i), t2)
                ds1.seC_zmax(i) = Max(ds1.seC_zmax(i), t2)
                ds1.seC_ymin(i) = Min(ds1.seC_ymin(i), d1)
                ds1.seC_ymax(i) = Max(ds1.seC_ymax(i), d1)
                ' The side length is added to the perimeter before the check below, so sides
                ' parallel to Y still count. Every area and moment increment is zero when both Z
                ' values match, which is why such sides are skipped.
                ds1.seC_pcls(i) = ds1.seC_pcls(i) + ((d0 - d1) * (d0 - d1) + (t2 - t3) * (t2 - t3)) ^ 0.5

                ' Se la z non e cambiata allora salta
                If Abs(t2 - t3) < NULLOLOC_geometria Then Continue For

                ' Potenze delle coordinate
                tt = t3 * t3 : tt2 = tt * t3 : tt3 = tt2 * t3
                dq = d0 * d0 : dq2 = dq * d0 : dq3 = dq2 * d0
                zq = t2 * t2 : zq2 = zq * t2 : zq3 = zq2 * t2
                yq = d1 * d1 : yq2 = yq * d1 : yq3 = yq2 * d1

                ' Rectangle 30 by 50 centred on the origin: the top side, walked from z = -15 to
                ' 15 at y = 25, adds 30 · 50 / 2 = 750. The bottom side, from 15 to -15 at y =
                ' -25, adds another 750, for an area of 1500.
                ds1.seC_Acls(i) = ds1.seC_Acls(i) + (-t3 * d1 - d0 * t3 + t2 * d1 + d0 * t2) / 2
                ' dy is Σ (z_j+1 - z_j)(y_j² + y_j·y_j+1 + y_j+1²) / 6, the first moment about the
                ' Z axis; for the rectangle the top and bottom terms cancel, so its centroid y is
                ' 0.
                dy = dy + (-t3 * yq - t3 * d1 * d0 - t3 * dq + yq * t2 + d1 * d0 * t2 + dq * t2) / 6
                dz = dz + (-tt * d1 - 2 * tt * d0 + d0 * t2 * t3 - t3 * d1 * t2 + 2 * zq * d1 + zq * d0) / 6
                ' jzg is Σ (z_j+1 - z_j)(y_j³ + y_j²·y_j+1 + y_j·y_j+1² + y_j+1³) / 12. Each long
                ' side of the rectangle adds 2 · 15 · 25³ / 3 = 156250, giving 312500 = 30 · 50³ /
                ' 12.
                jzg = jzg + (-t3 * yq2 - t3 * yq * d0 - t3 * d1 * dq - t3 * dq2 + _
                        yq2 * t2 + yq * d0 * t2 + dq * t2 * d1 + dq2 * t2) / 12
                jyg = jyg + (-tt2 * d1 - 3 * tt2 * d0 + tt * d0 * t2 - tt * t2 * d1 + t3 * zq * d0 - _
                        zq * t3 * d1 + 3 * zq2 * d1 + zq2 * d0) / 12

            Next j

            ' A negative signed area marks a void; its negative area, moments and inertias then
            ' subtract from the section totals below.
            If ds1.seC_Acls(i) < 0 Then
                ds1.seC_vuoto(i) = 1
            Else
                ds1.seC_vuoto(i) = 0
            End If

            ' I limiti globali sulla sezione
            ds1.seS_zmin = Min(ds1.seS_zmin, ds1.seC_zmin(i))
            ds1.seS_ymin = Min(ds1.seS_ymin, ds1.seC_ymin(i))
            ds1.seS_zmax = Max(ds1.seS_zmax, ds1.seC_zmax(i))
            ds1.seS_ymax = Max(ds1.seS_ymax, ds1.seC_ymax(i))
            ds1.seS_pcls = ds1.seS_pcls + ds1.seC_pcls(i)
            ' l'area della sezione
            If Abs(ds1.seC_Acls(i)) < NULLOLOC_geometria Then
                ' A contour with almost no area stops the whole calculation with ritorno = 0, and
                ' the section totals then cover only the contours already processed. The message
                ' shows the zero-based contour index.
                If visualizzaerrore = 1 Then
                    MsgBox("Contorno" & Str(i) & " - Area nulla.", MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
                End If
                ritorno = 0
                Exit Sub
            End If

            ' baricentro cls locale
            ds1.seC_ybar(i) = dy / ds1.seC_Acls(i)

            ' baricentro cls e inerzia totali e locali
            ds1.seC_jzgcls(i) = jzg - ds1.seC_Acls(i) * ds1.seC_ybar(i) * ds1.seC_ybar(i)

            ' Parallel-axis shift: subtracting A · z̄² from the moment about the origin gives the
            ' inertia about the contour's own centroid, as was done for y just above.
            ds1.seC_zbar(i) = dz / ds1.seC_Acls(i)
            ds1.seC_jygcls(i) = jyg - ds1.seC_Acls(i) * ds1.seC_zbar(i) * ds1.seC_zbar(i)

            ' somme dei contributi per totali
            ybarraaux = ybarraaux + dy
            ' Raw moments about the origin are summed, not centroidal ones, so the section-level
            ' parallel-axis shift below is exact.
            ygaux = ygaux + jzg
            zbarraaux = zbarraaux + dz
            zgaux = zgaux + jyg
            ds1.seS_Acls = ds1.seS_Acls + ds1.seC_Acls(i) 'area
        Next i

        ' Proprieta totali
        'Baricentro cls e inerzie
        If Abs(ds1.seS_Acls) < NULLOLOC_geometria Then
            ' With a near-zero total area no centroid can be formed, so it is set to 0 and the
            ' inertias stay as moments about the origin.
            ds1.seS_ybar = 0
            ds1.seS_jzgcls = ygaux

            ds1.seS_zbar = 0
            ds1.seS_jygcls = zgaux

        Else
            ' A 1500 solid plus a -300 void gives a net area of 1200; the centroid and centroidal
            ' inertias come from the summed raw moments over that net area.
            ds1.seS_ybar = ybarraaux / ds1.seS_Acls
            ds1.seS_jzgcls = ygaux - ds1.seS_Acls * ds1.seS_ybar * ds1.seS_ybar

            ds1.seS_zbar = zbarraaux / ds1.seS_Acls
            ds1.seS_jygcls = zgaux - ds1.seS_Acls * ds1.seS_zbar * ds1.seS_zbar
        End If

    End Sub

    ''' <summary>
    ''' Searches for the candidate at sb1(nrosez), one past the counted sections, among indexes 0 to
    ''' nrosez - 1 using se3_sezioniUguali_; a match returns its index. Otherwise incrIndice_ is
    ''' checked against UBound(sb1), the candidate now at nrosez - 1 is measured, and its index is
    ''' returned with creataNuova = 1. A failure returns 0 with ritorno = 0, so only ritorno tells
    ''' it apart from a match with section 0.
    ''' </summary>
    Public Function se3_punsezCercaAggiungi_(ByVal sb1() As sezioni_database, ByRef nrosez As Integer, ByRef ritorno As Integer, _
                                                 Optional ByRef creataNuova As Integer = 0) As Integer
        ' confronta la sezione sb1(nrosez) con le sezioni gia presenti; se non la trova la aggiunge
        ' ritorna: l'indice della sezione se l'ha trovata
        '          nrosez-1 se è nuova
        '          0 in caso di errore

        Dim nros As Integer
        ritorno = 1
        creataNuova = 0

        For nros = 0 To nrosez - 1
            If se3_sezioniUguali_(sb1(nros), sb1(nrosez)) = 1 Then
                se3_punsezCercaAggiungi_ = nros
                Exit Function
            End If
        Next nros

        ritorno = incrIndice_(nrosez, UBound(sb1), "sezioni", 1, 0)
        If ritorno <> 0 Then
            se3_sezione_limiti(sb1(nrosez - 1), ritorno)
            If ritorno <> 0 Then
                creataNuova = 1
                se3_punsezCercaAggiungi_ = nrosez - 1
                Exit Function
            End If
        End If

        se3_punsezCercaAggiungi_ = 0
        ritorno = 0
    End Function

    ''' <summary>
    ''' Tests mirror symmetry of the stored vertices about the centroid lines seS_zbar and seS_ybar,
    ''' which se3_sezione_limiti must have set. A vertex on a line is skipped; every other vertex
    ''' needs a partner in the same contour with the opposite offset and the same other coordinate.
    ''' Radii are not compared.
    ''' </summary>
    Public Function se2_simmetria_(ByVal ds1 As sezioni_database) As Integer
        ' ritorna -1 asimmetrica, 0 simmetrica solo in Z; 1 simmetrica solo in Y, 2 simmetrica su entrambi gli assi

        Dim dzg, Y As Double
        Dim i, j, k, pun, simmetricaZ, simmetricaY As Integer

        simmetricaZ = 1
        For i = 0 To ds1.se2_nroCon - 1
            For j = 0 To ds1.se2_NroVer(i) - 1
                ' For the centred 30 by 50 rectangle, vertex (-15, 25) has offset -15, and vertex
                ' (15, 25) gives -15 + 15 = 0 with equal y, so it is the mirror; one partner is
                ' enough.
                dzg = ds1.se2_Zver(i, j) - ds1.seS_zbar
                If Abs(dzg) < NULLOLOC_geometria Then Continue For
                pun = 0
                For k = 0 To ds1.se2_NroVer(i) - 1
                    If j = k Then Continue For
                    If Abs(dzg + (ds1.se2_Zver(i, k) - ds1.seS_zbar)) < NULLOLOC_geometria Then
                        If Abs(ds1.se2_Yver(i, k) - ds1.se2_Yver(i, j)) < NULLOLOC_geometria Then
                            pun = 1
                            Exit For
                        End If
                    End If
                Next k
                If pun = 0 Then
                    simmetricaZ = 0
                    Exit For
                End If
            Next j
            ' A single unmatched vertex ends the Z test for the whole section.
            If simmetricaZ = 0 Then Exit For
        Next i

        simmetricaY = 1
        For i = 0 To ds1.se2_nroCon - 1
            For j = 0 To ds1.se2_NroVer(i) - 1
                Y = ds1.se2_Yver(i, j) - ds1.seS_ybar
                If Abs(Y) < NULLOLOC_geometria Then Continue For
                pun = 0
                For k = 0 To ds1.se2_NroVer(i) - 1
                    If j = k Then Continue For
                    If Abs(Y + (ds1.se2_Yver(i, k) - ds1.seS_ybar)) < NULLOLOC_geometria Then
                        If Abs(ds1.se2_Zver(i, k) - ds1.se2_Zver(i, j)) < NULLOLOC_geometria Then
                            pun = 1
                            Exit For
                        End If
                    End If
                Next k
                If pun = 0 Then
                    simmetricaY = 0
                    Exit For
                End If
            Next j
            If simmetricaY = 0 Then Exit For
        Next i

        ' Codes: 2 when both tests pass, 1 when only the Y test passes, 0 when only the Z test
        ' passes, -1 when neither does.
        If simmetricaZ = 1 And simmetricaY = 1 Then
            se2_simmetria_ = 2
        ElseIf simmetricaY = 1 Then
            se2_simmetria_ = 1
        ElseIf simmetricaZ = 1 Then
            se2_simmetria_ = 0
        Else
            se2_simmetria_ = -1
        End If
    End Function

    ''' <summary>
    ''' Compares two sections vertex by vertex in stored order. Type labels must match exactly,
    ''' including case, and contour and vertex counts must agree. Every Z, Y and radius must lie
    ''' within NULLOLOC_geometria, so the same outline stored from another start vertex or in the
    ''' other direction counts as different.
    ''' </summary>
    Public Function se3_sezioniUguali_(ByVal ds1 As sezioni_database, ByVal ds2 As sezioni_database) As Integer
        ' gestisce tolleranza
        '1 sicuramente uguali; 0 sicuramente diverse

        Dim c, v As Integer

        se3_sezioniUguali_ = 0

        ' Controlla strutture generali

        If ds1.se2_tipo <> ds2.se2_tipo Then Exit Function
        If ds1.se2_nroCon <> ds2.se2_nroCon Then Exit Function

        For c = 0 To ds1.se2_nroCon - 1
            If ds1.se2_NroVer(c) <> ds2.se2_NroVer(c) Then Exit Function
            For v = 0 To ds1.se2_NroVer(c) - 1
                If Abs(ds1.se2_Zver(c, v) - ds2.se2_Zver(c, v)) > NULLOLOC_geometria Then Exit Function
                If Abs(ds1.se2_Yver(c, v) - ds2.se2_Yver(c, v)) > NULLOLOC_geometria Then Exit Function
                If Abs(ds1.se2_Rver(c, v) - ds2.se2_Rver(c, v)) > NULLOLOC_geometria Then Exit Function
            Next v
        Next c

        se3_sezioniUguali_ = 1 'abbiamo la certezza

    End Function


    '---------------------------------------------------
    '       CALCOLO INTERNO
    '---------------------------------------------------


    ''''''''''''''''''''''''''''''''''''''''''''''''
    '       POSIZIONE BARRE - COPRIFERRO
    ''''''''''''''''''''''''''''''''''''''''''''''''

    Public Sub se3_vertice_interno_segmenti(ByVal zvp As Double, ByVal yvp As Double, _
                                                ByVal zve As Double, ByVal yve As Double, _
                                                ByVal zvs As Double, ByVal yvs As Double, _
                                                ByVal distanza As Double, _
                                                ByRef zint As Double, ByRef yint As Double)

        'chiede i dati:
        '       coordiante vertice precedente
        '       coordiante vertice (il vertice in questione)
        '       coordiante vertice successivo
        '       distanza
        ' restituisce le coordinate del vertice interno (per bordo verso valore avanti)

        Dim zp1, yp1, p1, zs1, ys1, p2 As Double
        Dim pint As Integer


        Dim velem(1) As Double
        Dim vlato(1) As Double

        ' Each of the two sides meeting at the vertex (previous → vertex, vertex → next) is moved
        ' parallel by distanza with retta_parallela in mode 0, and the intersection of the moved
        ' lines becomes zint, yint.
        Call retta_parallela(zve, yve, zvp, yvp, distanza, zp1, yp1, p1, 0)
        Call retta_parallela(zvs, yvs, zve, yve, distanza, zs1, ys1, p2, 0)
        Call intersezione_rette(zp1, yp1, p1, zs1, ys1, p2, zint, yint, pint)
        ' When intersezione_rette reports pint = 1, the result is instead the vertex moved by
        ' distanza along the perpendicular of the unit vector between the next vertex and this
        ' one.
        If pint = 1 Then
            Call versore_da_segmento(zvs, yvs, zve, yve, velem)
            Call vettoreortogonale(velem, vlato)
            Call fissa_lunghezza_vettore(vlato, distanza)
            Call puntopiuvettore(zve, yve, zint, yint, vlato)
        End If
    End Sub

    ''' <summary>
    ''' Corner between a straight side (previous vertex → this one) and an arc (this vertex → next,
    ''' radius rvs), both offset by distanza. The line is moved with retta_parallela in the
    ''' direction dove selects, and the arc's radius is reduced (dove = 0) or enlarged (dove = 1) by
    ''' distanza around its centre.
    ''' </summary>
    Public Sub se3_vertice_interno_segmento_arco(ByVal zvp As Double, ByVal yvp As Double, _
                                                    ByVal zve As Double, ByVal yve As Double, _
                                                    ByVal zvs As Double, ByVal yvs As Double, _
                                                    ByVal rvs As Double, ByVal distanza As Double, _
                                                    ByRef zint As Double, ByRef yint As Double, _
                                                    Optional ByVal dove As Integer = 0)
        ' dove 0 verso l'esterno
        '      1 verso l'interno


        Dim cri As Double
        Dim zc, yc, a1 As Double 'dati arco

        Dim zp1, yp1, p1 As Double

        Dim dimen As Integer
        Dim zint0(1), yint0(1) As Double

        Call retta_parallela(zve, yve, zvp, yvp, distanza, zp1, yp1, p1, dove)

        ' cerco intersezione tra retta e arco
        Call arco_per_due_punti_e_raggio(zve, yve, zvs, yvs, rvs, zc, yc, cri, a1, 1)
        ' The radius changes only when its magnitude exceeds distanza; rvs is passed by value, so
        ' the caller's radius is untouched.
        If Abs(rvs) > distanza Then
            If dove = 0 Then
                rvs = rvs - distanza
            Else
                rvs = rvs + distanza
            End If
        End If

        Call intersezioni_retta_cerchio(zp1, yp1, p1, zc, yc, rvs, zint0, yint0, dimen, 1)
        ' Of two intersections, the one closer to the original vertex is kept; a single one is
        ' used directly, and with none the vertex itself is returned.
        If dimen = 2 Then
            If Lunghezza_Segmento_(zint0(0), yint0(0), zve, yve) < Lunghezza_Segmento_(zint0(1), yint0(1), zve, yve) Then
                zint = zint0(0)
                yint = yint0(0)
            Else
                zint = zint0(1)
                yint = yint0(1)
            End If

        ElseIf dimen = 1 Then
            zint = zint0(0)
            yint = yint0(0)
        Else
            zint = zve
            yint = yve
        End If
    End Sub

    ''' <summary>
    ''' Corner between two arcs: the arc from the previous vertex (rvp) and the arc to the next
    ''' vertex (rvs) have both radii changed by distanza as in se3_vertice_interno_segmento_arco,
    ''' and their circles are intersected. ritorno becomes 0, with the vertex returned, when no
    ''' intersection exists or the centres coincide with different radii.
    ''' </summary>
    Public Sub se3_vertice_interno_arco_arco(ByVal zvp As Double, ByVal yvp As Double, ByVal rvp As Double, ByVal zve As Double, ByVal yve As Double, ByVal zvs As Double, ByVal yvs As Double, ByVal rvs As Double, _
                                                 ByVal distanza As Double, ByRef zint As Double, ByRef yint As Double, Optional ByVal dove As Integer = 0, Optional ByRef ritorno As Integer = 1)
        ' trova intersezione due archi con gestione del verso (dove)

        Dim cri As Double
        Dim a1 As Double 'dati arco


        Dim da(1) As Double
        Dim db(1) As Double
        Dim dimen As Integer


        Dim zcp, ycp As Double
        Dim zcs, ycs As Double

        ritorno = 1

        Call arco_per_due_punti_e_raggio(zvp, yvp, zve, yve, rvp, zcp, ycp, cri, a1, 1)
        Call arco_per_due_punti_e_raggio(zve, yve, zvs, yvs, rvs, zcs, ycs, cri, a1, 1)

        If Abs(rvp) > distanza Then
            If dove = 0 Then
                rvp = rvp - distanza
            Else
                rvp = rvp + distanza
            End If
        End If

        If Abs(rvs) > distanza Then
            If dove = 0 Then
                rvs = rvs - distanza
            Else
                rvs = rvs + distanza
            End If
        End If


        ' Coincident centres with equal radii describe one circle, which has no single crossing
        ' point, so the vertex is projected radially onto it; da is reused as the centre-to-vertex
        ' vector of length |rvp|.
        If Lunghezza_Segmento_(zcp, ycp, zcs, ycs) < NULLOLOC_geometria Then
            If Abs(rvp - rvs) < NULLOLOC_geometria Then
                vettore_da_segmento_e_fissa_lunghezza(zcp, ycp, zve, yve, da, Abs(rvp))
                Call puntopiuvettore(zcp, ycp, zint, yint, da)
            Else
                ritorno = 0
                zint = zve
                yint = yve
            End If
        Else
            ' db receives the Z and da the Y of the crossings; with two, the one closer to the
            ' original vertex wins, as in the line-arc case.
            Call intersezioni_cerchi(zcp, ycp, Abs(rvp), zcs, ycs, Abs(rvs), db, da, dimen)

            If dimen = 2 Then
                If Lunghezza_Segmento_(db(0), da(0), zve, yve) < Lunghezza_Segmento_(db(1), da(1), zve, yve) Then
                    zint = db(0)
                    yint = da(0)
                Else
                    zint = db(1)
                    yint = da(1)
                End If

            ElseIf dimen = 1 Then
                zint = db(0)
                yint = da(0)
            Else
                ritorno = 0
                zint = zve
                yint = yve
            End If
        End If
    End Sub

End Module

' Holds a section's geometry as closed contours of vertices, where each edge runs from a vertex to
' the next and is either straight or an arc whose radius is stored with its starting vertex. Index
' wrapping in PunVeRagionato lets the neighbours of the first and last vertex be read as if each
' contour were a ring, which is why the code reads coordinates through Zve_, Yve_ and Rve_. The
' bounding-box functions scan every vertex and hand arc edges to limitiArcPerDuePunti; coorLim_,
' zing_, ying_ and dimen_ are built on them. vertice_interno classifies the two edges meeting at a
' vertex and passes them to one of three se3_ routines to get an offset point. Of the seC_ and
' seS_ fields, only seS_archi is read here.
Imports System.Math

Friend Class sezioni_database

    ''' <summary>
    ''' Radii with a magnitude below this are taken as zero, so the edge starting at that vertex is
    ''' treated as straight.
    ''' </summary>
    Const NULLOLOC_geometria = 0.0000001

    Public se2_descr As String = "non_presente"
    Public se2_tipo As String
    Public se2_nroCon As Integer
    ''' <summary>
    ''' Vertex count of each contour; PunVeRagionato wraps vertex indices against this count.
    ''' </summary>
    Public se2_NroVer(SE1002) As Integer

    ''' <summary>
    ''' Coordinates indexed (contour, vertex); the last vertex of a contour joins back to vertex 0.
    ''' </summary>
    Public se2_Zver(SE1002, SE1003) As Double
    Public se2_Yver(SE1002, SE1003) As Double
    ''' <summary>
    ''' Radius of the edge from each vertex to the next; near zero means straight. The sign matters,
    ''' since vertice_interno negates it when it walks an arc backwards.
    ''' </summary>
    Public se2_Rver(SE1002, SE1003) As Double

    ''' <summary>
    ''' Per-contour values indexed like the first dimension of se2_Zver; this class neither reads
    ''' nor writes them.
    ''' </summary>
    Public seC_zmin(SE1002) As Double
    Public seC_ymin(SE1002) As Double
    Public seC_zmax(SE1002) As Double
    Public seC_ymax(SE1002) As Double
    Public seC_zbar(SE1002) As Double
    Public seC_ybar(SE1002) As Double

    Public seC_Acls(SE1002) As Double
    Public seC_pcls(SE1002) As Double
    Public seC_jzgcls(SE1002) As Double
    Public seC_jygcls(SE1002) As Double

    Public seC_archi(SE1002) As Integer
    Public seC_vuoto(SE1002) As Integer

    Public seS_zmin As Double
    Public seS_ymin As Double
    Public seS_zmax As Double
    Public seS_ymax As Double
    Public seS_zbar As Double
    Public seS_ybar As Double

    Public seS_Acls As Double
    Public seS_pcls As Double
    Public seS_jzgcls As Double
    Public seS_jygcls As Double

    ''' <summary>
    ''' When zero, vertice_interno skips every radius lookup and treats both edges at the vertex as
    ''' straight.
    ''' </summary>
    Public seS_archi As Integer

    ''' <summary>
    ''' punDim 0 gives the z extent and any other value gives the y extent; CIRCOLARE always returns
    ''' the z extent, and any type other than RETTANGOLARE or CIRCOLARE behaves like RETTANGOLARE.
    ''' </summary>
    Function dimen_(ByVal punDim As Integer) As Double
        If se2_tipo = "RETTANGOLARE" Then
            If punDim = 0 Then
                Return zing_()
            Else
                Return ying_()
            End If
        ElseIf se2_tipo = "CIRCOLARE" Then
            Return (zing_())
        Else
            If punDim = 0 Then
                Return zing_()
            Else
                Return ying_()
            End If
        End If

    End Function

    Function lungh_lato_(ByVal puncon As Integer, ByVal punver As Integer) As Double
        ' Wrapping in Zve_ and Yve_ makes the last edge end at vertex 0: with 4 vertices, punver 3
        ' measures from vertex 3 to vertex 0.
        Return VarBan.VarieBanali.Lunghezza_Segmento_(Zve_(puncon, punver), Yve_(puncon, punver), Zve_(puncon, punver + 1), Yve_(puncon, punver + 1))
    End Function

    Sub vertice_interno(ByVal puncon As Integer, ByVal punver As Integer, ByVal distanza As Double, ByRef zint As Double, ByRef yint As Double, Optional ByRef ritorno As Integer = 1)
        Dim tipo As Integer
        Dim r1 As Double
        Dim r2 As Double

        ' Reset on every call; only the arc-arc branch passes ritorno on, so the other branches
        ' leave it at 1.
        ritorno = 1


        If seS_archi = 0 Then
            tipo = 0
        Else

            ' The edge ending at this vertex (from punver-1) keeps its arc only if it is at least
            ' twice the offset long: with distanza 0.05, an edge of 0.08 is under 0.1 and is
            ' handled as straight.
            If lungh_lato_(puncon, punver - 1) < 2 * distanza Then
                r1 = 0
            Else
                r1 = Rve_(puncon, punver - 1)
            End If
            If lungh_lato_(puncon, punver) < 2 * distanza Then
                r2 = 0
            Else
                r2 = Rve_(puncon, punver)
            End If


            ' tipo 0 means both edges are straight, 1 straight then arc, 2 arc then straight, 3
            ' both arcs. A magnitude exactly equal to the tolerance matches neither strict test
            ' and lands in tipo 3.
            If Math.Abs(r1) < NULLOLOC_geometria And Math.Abs(r2) < NULLOLOC_geometria Then
                tipo = 0
            ElseIf Math.Abs(r1) < NULLOLOC_geometria And Math.Abs(r2) > NULLOLOC_geometria Then
                tipo = 1
            ElseIf Math.Abs(r1) > NULLOLOC_geometria And Math.Abs(r2) < NULLOLOC_geometria Then
                tipo = 2
            Else
                tipo = 3
            End If

        End If

        If tipo = 0 Then
            'entrambi segmento dritto
            se3_vertice_interno_segmenti(Zve_(puncon, punver - 1), Yve_(puncon, punver - 1),
                                         Zve_(puncon, punver), Yve_(puncon, punver),
                                         Zve_(puncon, punver + 1), Yve_(puncon, punver + 1),
                                         distanza, zint, yint)
        ElseIf tipo = 1 Then
            'segmento e arco

            se3_vertice_interno_segmento_arco(Zve_(puncon, punver - 1), Yve_(puncon, punver - 1),
                                              Zve_(puncon, punver), Yve_(puncon, punver),
                                              Zve_(puncon, punver + 1), Yve_(puncon, punver + 1), r2, distanza, zint, yint, 0)
        ElseIf tipo = 2 Then
            ' Arc then straight is turned into straight then arc by swapping the previous and next
            ' vertices. Walking the arc in the opposite direction flips its radius sign, and the
            ' last argument is 1 instead of 0.
            r1 = -r1
            se3_vertice_interno_segmento_arco(Zve_(puncon, punver + 1), Yve_(puncon, punver + 1),
                                              Zve_(puncon, punver), Yve_(puncon, punver),
                                              Zve_(puncon, punver - 1), Yve_(puncon, punver - 1), r1, distanza, zint, yint, 1)
        Else
            'arco e arco
            se3_vertice_interno_arco_arco(Zve_(puncon, punver - 1), Yve_(puncon, punver - 1), r1,
                                          Zve_(puncon, punver), Yve_(puncon, punver),
                                          Zve_(puncon, punver + 1), Yve_(puncon, punver + 1), r2,
                                          distanza, zint, yint, 0, ritorno)
        End If


    End Sub

    Function Zve_(ByVal puncon As Integer, ByVal punver As Integer) As Double
        ' Only the local copy of punver is wrapped; the caller's index is unchanged.
        PunVeRagionato(puncon, punver)
        Return se2_Zver(puncon, punver)
    End Function

    Function Yve_(ByVal puncon As Integer, ByVal punver As Integer) As Double
        PunVeRagionato(puncon, punver)
        Return se2_Yver(puncon, punver)
    End Function

    Function Rve_(ByVal puncon As Integer, ByVal punver As Integer) As Double
        PunVeRagionato(puncon, punver)
        Return se2_Rver(puncon, punver)
    End Function

    ''' <summary>
    ''' Shifts an index by at most one vertex count: with 4 vertices, 4 becomes 0 and -1 becomes 3.
    ''' Callers may go one step past either end but no further.
    ''' </summary>
    Sub PunVeRagionato(ByVal puncon As Integer, ByRef punver As Integer)
        If punver > se2_NroVer(puncon) - 1 Then
            punver = punver - se2_NroVer(puncon)
        ElseIf punver < 0 Then
            punver = punver + se2_NroVer(puncon)
        End If
    End Sub

    Function zmin_() As Double
        Dim punVertici As Integer
        Dim punConcio As Integer

        ' Seeded with vertex 0 of contour 0, so with no contours the result is that stored value.
        zmin_ = se2_Zver(0, 0)

        For punConcio = 0 To se2_nroCon - 1
            For punVertici = 0 To se2_NroVer(punConcio) - 1
                ' Straight edges contribute their starting vertex directly. For an arc edge, the
                ' vertex is not compared here; both endpoints and the radius go to
                ' limitiArcPerDuePunti instead.
                If Math.Abs(se2_Rver(punConcio, punVertici)) < NULLOLOC_geometria Then
                    zmin_ = Min(zmin_, se2_Zver(punConcio, punVertici))
                Else
                    Dim ze1, ye1, ze2, ye2, r1, z0, y0, z1 As Double
                    ze1 = Zve_(punConcio, punVertici)
                    ye1 = Yve_(punConcio, punVertici)
                    ' punVertici + 1 is wrapped, so an arc starting at the last vertex ends at
                    ' vertex 0.
                    ze2 = Zve_(punConcio, punVertici + 1)
                    ye2 = Yve_(punConcio, punVertici + 1)
                    r1 = se2_Rver(punConcio, punVertici)
                    z0 = 0
                    y0 = 0
                    z1 = 0

                    ' The running minimum goes in the sixth argument; the other limit slots get
                    ' local zeros that are then discarded.
                    v2d.op_vett_piani_cond.limitiArcPerDuePunti(ze1, ye1, ze2, ye2, r1, zmin_, z0, y0, z1, 1)
                End If

            Next
        Next

    End Function

    Function zmax_() As Double
        Dim punVertici As Integer
        Dim punConcio As Integer

        zmax_ = se2_Zver(0, 0)

        For punConcio = 0 To se2_nroCon - 1
            For punVertici = 0 To se2_NroVer(punConcio) - 1
                ' Same scan as zmin_, keeping the larger value.
                If Math.Abs(se2_Rver(punConcio, punVertici)) < NULLOLOC_geometria Then
                    zmax_ = Max(zmax_, se2_Zver(punConcio, punVertici))
                Else
                    Dim ze1, ye1, ze2, ye2, r1, z0, y0, y1 As Double
                    ze1 = Zve_(punConcio, punVertici)
                    ye1 = Yve_(punConcio, punVertici)
                    ze2 = Zve_(punConcio, punVertici + 1)
                    ye2 = Yve_(punConcio, punVertici + 1)
                    r1 = se2_Rver(punConcio, punVertici)
                    z0 = 0
                    y0 = 0
                    y1 = 0


                    ' The running maximum goes in the seventh argument of limitiArcPerDuePunti.
                    v2d.op_vett_piani_cond.limitiArcPerDuePunti(ze1, ye1, ze2, ye2, r1, z0, zmax_, y0, y1, 1)

                End If

            Next
        Next

    End Function

    Function ymin_() As Double
        Dim punVertici As Integer
        Dim punConcio As Integer

        ymin_ = se2_Yver(0, 0)

        For punConcio = 0 To se2_nroCon - 1
            For punVertici = 0 To se2_NroVer(punConcio) - 1
                If Math.Abs(se2_Rver(punConcio, punVertici)) < NULLOLOC_geometria Then
                    ymin_ = Min(ymin_, se2_Yver(punConcio, punVertici))
                Else
                    Dim ze1, ye1, ze2, ye2, r1, z0, z1, y1 As Double
                    ze1 = Zve_(punConcio, punVertici)
                    ye1 = Yve_(punConcio, punVertici)
                    ze2 = Zve_(punConcio, punVertici + 1)
                    ye2 = Yve_(punConcio, punVertici + 1)
                    r1 = se2_Rver(punConcio, punVertici)
                    z0 = 0
                    z1 = 0
                    y1 = 0

                    ' The running y minimum goes in the eighth argument.
                    v2d.op_vett_piani_cond.limitiArcPerDuePunti(ze1, ye1, ze2, ye2, r1, z0, z1, ymin_, y1, 1)

                End If


            Next
        Next

    End Function

    Function ymax_() As Double
        Dim punVertici As Integer
        Dim punConcio As Integer

        ymax_ = se2_Yver(0, 0)

        For punConcio = 0 To se2_nroCon - 1
            For punVertici = 0 To se2_NroVer(punConcio) - 1
                If Math.Abs(se2_Rver(punConcio, punVertici)) < NULLOLOC_geometria Then
                    ymax_ = Max(ymax_, se2_Yver(punConcio, punVertici))
                Else
                    Dim ze1, ye1, ze2, ye2, r1, z0, y0, z1 As Double
                    ze1 = Zve_(punConcio, punVertici)
                    ye1 = Yve_(punConcio, punVertici)
                    ze2 = Zve_(punConcio, punVertici + 1)
                    ye2 = Yve_(punConcio, punVertici + 1)
                    r1 = se2_Rver(punConcio, punVertici)
                    z0 = 0
                    y0 = 0
                    z1 = 0

                    ' The running y maximum goes in the ninth argument.
                    v2d.op_vett_piani_cond.limitiArcPerDuePunti(ze1, ye1, ze2, ye2, r1, z0, z1, y0, ymax_, 1)
                End If

            Next
        Next

    End Function

    ''' <summary>
    ''' Y0_Z1 0 selects y and 1 selects z; Min0_Max1 0 selects the minimum. Any combination not
    ''' matched, such as (2, 0), falls through to zmax_.
    ''' </summary>
    Function coorLim_(ByVal Y0_Z1 As Integer, ByVal Min0_Max1 As Integer) As Double
        If Y0_Z1 = 0 And Min0_Max1 = 0 Then
            Return ymin_()
        ElseIf Y0_Z1 = 0 And Min0_Max1 = 1 Then
            Return ymax_()
        ElseIf Y0_Z1 = 1 And Min0_Max1 = 0 Then
            Return zmin_()
        Else
            Return zmax_()
        End If
    End Function

    Function zing_() As Double
        ' Each call rescans every vertex twice, once for each limit.
        Return zmax_() - zmin_()
    End Function

    Function ying_() As Double
        ' Like zing_, this costs two full vertex scans per call.
        Return ymax_() - ymin_()
    End Function


End Class

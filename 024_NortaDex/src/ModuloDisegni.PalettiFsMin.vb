' Draws slope-stability results onto an ICadDisegno drawing: vertical slice lines, two flagged
' boundary markers, a labelled polyline of tangent points, and the minimum safety-factor surface
' with its legend. Each drawing routine first activates a named layer, often empties it with
' SvuotaLivelloAttivo and sets its visibility, then adds styles and geometry. The routines keep no
' state of their own and read global values such as gp_xpalet, gp_numpal and gp_metodo.
' DisegnaFSMin picks the minimum surface for the chosen method and colours it by comparing it with
' FsMinimoNorma. It sizes its marks from the extent given by CalcolaLimiti and calls
' TestoAttiviNeiCalcoli to build the two legend sentences.
Imports MideVan
Imports System.Math

Partial Module ModuloDisegni

    ''' <summary>
    ''' Draws one vertical segment in colour col for each slice, from (gp_xpalet, gp_ypalet) up to
    ''' (gp_xpalet, gp_ysupal) at the same x, on the "Strisce" layer; icen is only used to index
    ''' gp_numsup when surfaces are circular.
    ''' </summary>
    Public Sub DisegnaPaletti(ByVal dis As ICadDisegno, ByVal icen As Integer, ByVal col As System.Drawing.Color)

        Dim i As Integer
        Dim p1, p2 As G2dPunto

        ' With circular surfaces and no surfaces for centre icen, only "Strisce" is emptied and
        ' the routine returns early, so "Superfici", "FS" and "SuperficiFS" keep their state.
        If gp_suprot = SuperficiRottura.circolare Then
            If gp_numsup(icen) = 0 Then
                dis.Livelli.Attiva("Strisce")
                dis.SvuotaLivelloAttivo()
                Exit Sub
            End If
        End If

        ' Hiding "Superfici" and emptying "FS" and "SuperficiFS" keeps earlier safety-factor
        ' drawings from showing under the new slices.
        dis.Livelli.StatoVisibile("Superfici") = False
        dis.Livelli.Attiva("FS")
        dis.SvuotaLivelloAttivo()

        'VISUALIZZO FS MINIMO
        dis.Livelli.Attiva("SuperficiFS")
        dis.SvuotaLivelloAttivo()

        dis.Livelli.Attiva("Strisce")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.StatoVisibile("Strisce") = True
        ' A hatch style and a stroke of width gp_spe_strisce are set before the loop, so every
        ' slice segment gets the same look.
        With dis.Stili
            .AttivaStileRetino("Nascosto")
            .AggiungiStileTratto(gp_spe_strisce)
            ' Runs gp_numpal times, so the three slice arrays need at least that many entries; a
            ' count of zero draws no segments.
            For i = 0 To gp_numpal - 1
                p1 = New G2dPunto(gp_xpalet(i), gp_ypalet(i))
                p2 = New G2dPunto(gp_xpalet(i), gp_ysupal(i))
                dis.AggiungiSegmento(p1, p2, , col)
            Next

        End With
    End Sub

    ''' <summary>
    ''' Draws two blue markers at x = gp_x1punt and x = gp_x2punt. Each is a pole from ymin up to
    ''' 1.1·ymax with a small triangular flag at its top, sized from the horizontal extent.
    ''' </summary>
    Public Sub DisegnaLimiti(ByVal dis As ICadDisegno)
        Dim dx, smax, smin, ymax, ymin As Double
        Dim pb, p1, p2, p3 As G2dPunto

        ' CalcolaLimiti fills the four extents in the order min x, min y, max x, max y; only the x
        ' span and ymin/ymax are used here.
        Call CalcolaLimiti(smin, ymin, smax, ymax)
        dx = smax - smin

        dis.Livelli.Attiva("Limiti")
        dis.Livelli.StatoVisibile("Limiti") = True
        With dis.Stili
            Dim s_trat As CadStileTratto
            ' Adds a 0.5 stroke style before the marker segments are created.
            s_trat = .AggiungiStileTratto(0.5)

            pb = New G2dPunto(gp_x1punt, ymin)
            ' Example: smin=0, smax=170, ymax=20 gives dx=170, so p1.y=22, p2 is 1 unit right and
            ' 0.85 lower (21.15), and p3 returns to the pole at 20.3.
            p1 = New G2dPunto(pb.x, ymax * 1.1) 'p1=Estremo superiore 
            p2 = New G2dPunto(pb.x + dx / 170, p1.y - dx / 200) 'p2=Estremo triangolo
            p3 = New G2dPunto(pb.x, p2.y - dx / 200) 'p3=Estremo inferiore triangolo

            dis.AggiungiSegmento(pb, p1, , Color.Blue)
            dis.AggiungiSegmento(p1, p2, , Color.Blue)
            dis.AggiungiSegmento(p2, p3, , Color.Blue)

            Dim p4, p5, p6, pb2 As G2dPunto

            ' The second marker repeats the same pole-and-flag geometry at gp_x2punt.
            pb2 = New G2dPunto(gp_x2punt, ymin)
            p4 = New G2dPunto(pb2.x, ymax * 1.1) 'p4=Estremo superiore 
            p5 = New G2dPunto(pb2.x + dx / 170, p4.y - dx / 200) 'p5=Estremo triangolo
            p6 = New G2dPunto(pb2.x, p5.y - dx / 200) 'p6=Estremo inferiore triangolo

            dis.AggiungiSegmento(pb2, p4, , Color.Blue)
            dis.AggiungiSegmento(p4, p5, , Color.Blue)
            dis.AggiungiSegmento(p5, p6, , Color.Blue)
        End With
    End Sub

    ''' <summary>
    ''' Builds a polyline from the gp_segnum points (gp_segmex, gp_segmey). Each vertex is marked
    ''' with a black circle of radius 0.2 and a coordinate label. The layer is not emptied, so
    ''' repeated calls add on top of earlier geometry.
    ''' </summary>
    Public Sub DisegnaSegmentoTangente(ByVal dis As ICadDisegno)

        Dim i As Integer
        Dim allinP As G2d.Allineamento = New G2d.Allineamento(G2d.AllinOriz.ScanPrecedente, G2d.AllinVert.ScanPrecedente)

        dis.Livelli.Attiva("SegmentoTg")
        dis.Livelli.StatoVisibile("SegmentoTg") = True

        With dis.Stili
            Dim s_trat As CadStileTratto
            s_trat = .AggiungiStileTratto(0.6)
            ' Label style of height 3 with a solid black border and a filled WhiteSmoke
            ' background.
            Dim st_label As CadStileTesto = .AggiungiStileTesto(3)

            st_label.UsaBordo = True
            st_label.UsaSfondo = True
            st_label.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Pieno
            st_label.RiempimentoSfondo.Colore = Color.WhiteSmoke
            st_label.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Pieno
            st_label.RiempimentoBordo.Colore = Color.Black

            ' The polyline is created with gp_segnum vertices and each one is set in the loop. A
            ' point at (12.5, 3) is labelled "(12.50;3.00)", with the decimal mark taken from the
            ' current culture.
            Dim poli As G2dPolilinea = New G2dPolilinea(gp_segnum)

            For i = 0 To gp_segnum - 1

                poli.Vertice(i) = New G2dPunto(gp_segmex(i), gp_segmey(i))

                dis.AggiungiCerchio(poli.Vertice(i), 0.2, , Color.Black)
                dis.AggiungiTesto(poli.Vertice(i), String.Format("({0:n2};{1:n2})", poli.Vertice(i).x, poli.Vertice(i).y), , allinP, , Color.Black)

            Next i

            ' The polyline is added only after the loop, so it contains every vertex.
            dis.AggiungiPolilinea(poli, , Color.Black)

        End With

    End Sub

    ''' <summary>
    ''' Returns two sentences by reference: str lists the enabled options and str1 the disabled
    ''' ones, among six global flags. Names are joined with ", " and the last pair with " e ", and
    ''' each sentence ends with ". ".
    ''' </summary>
    Public Sub TestoAttiviNeiCalcoli(ByRef str As String, ByRef str1 As String)

        Dim i, j As Integer
        ' Both arrays run from index 0 to 6, but filling starts at index 1, so all six names fit.
        Dim UnaArray(6), AltraArray(6) As String

        ' i counts enabled flags and j counts disabled ones. Each of the six flags raises exactly
        ' one of them, so i + j is always 6 and both are used as 1-based fill positions.
        i = 0
        j = 0
        str = ""
        str1 = ""

        'Calcoli attivi per il tasto destro
        If gp_attcar = True Then
            i = i + 1
            UnaArray(i) = "Carichi"
        Else
            j = j + 1
            AltraArray(j) = "Carichi"
        End If

        If gp_attfal = True Then
            i = i + 1
            UnaArray(i) = "Falda"
        Else
            j = j + 1
            AltraArray(j) = "Falda"
        End If

        If gp_attsis = True Then
            i = i + 1
            UnaArray(i) = "Sisma"
        Else
            j = j + 1
            AltraArray(j) = "Sisma"
        End If

        If gp_attint = True Then
            i = i + 1
            UnaArray(i) = "Interventi"
        Else
            j = j + 1
            AltraArray(j) = "Interventi"
        End If

        If gp_attgra = True Then
            i = i + 1
            UnaArray(i) = "Gradonature"
        Else
            j = j + 1
            AltraArray(j) = "Gradonature"
        End If

        If gp_attrin = True Then
            i = i + 1
            UnaArray(i) = "Rinterri"
        Else
            j = j + 1
            AltraArray(j) = "Rinterri"
        End If
        'PER I CALCOLI ATTIVI
        If i = 0 Then
            str = "Non sono stati attivati nè interventi, nè sisma, nè falda."
        ElseIf i = 1 Then
            str = "Attivo nei calcoli: " & UnaArray(1) & ". "
        ElseIf i = 2 Then
            ' Example: only gp_attcar and gp_attsis true gives i=2 and "Attivi nei calcoli:
            ' Carichi e Sisma. ".
            str = "Attivi nei calcoli: " & UnaArray(1) & " e " & UnaArray(2) & ". "
        ElseIf i = 3 Then
            str = "Attivi nei calcoli: " & UnaArray(1) & ", " & UnaArray(2) & " e " & UnaArray(3) & ". "
        ElseIf i = 4 Then
            str = "Attivi nei calcoli: " & UnaArray(1) & ", " & UnaArray(2) & ", " & UnaArray(3) & " e " & UnaArray(4) & ". "
        ElseIf i = 5 Then
            str = "Attivi nei calcoli: " & UnaArray(1) & ", " & UnaArray(2) & ", " & UnaArray(3) & ", " & UnaArray(4) & " e " & UnaArray(5) & ". "
        ElseIf i = 6 Then
            str = "Attivi nei calcoli: " & UnaArray(1) & ", " & UnaArray(2) & ", " & UnaArray(3) & ", " & UnaArray(4) & ", " & UnaArray(5) & " e " & UnaArray(6) & ". "
        End If

        'PER I CALCOLI NON ATTIVI
        If j = 0 Then
            ' j is 0 only when all six flags are true.
            str1 = "E' stato attivato tutto nei calcoli."
        ElseIf j = 1 Then
            str1 = "Non attivo nei calcoli: " & AltraArray(1) & ". "
        ElseIf j = 2 Then
            ' Example with four flags false (Falda, Interventi, Gradonature, Rinterri): j=4 and
            ' the sentence lists the first three with commas, then " e Rinterri. ".
            str1 = "Non attivi nei calcoli: " & AltraArray(1) & " e " & AltraArray(2) & ". "
        ElseIf j = 3 Then
            str1 = "Non attivi nei calcoli: " & AltraArray(1) & ", " & AltraArray(2) & " e " & AltraArray(3) & ". "
        ElseIf j = 4 Then
            str1 = "Non attivi nei calcoli: " & AltraArray(1) & ", " & AltraArray(2) & ", " & AltraArray(3) & " e " & AltraArray(4) & ". "
        ElseIf j = 5 Then
            str1 = "Non attivi nei calcoli: " & AltraArray(1) & ", " & AltraArray(2) & ", " & AltraArray(3) & ", " & AltraArray(4) & " e " & AltraArray(5) & ". "
        ElseIf j = 6 Then
            str1 = "Non attivi nei calcoli: " & AltraArray(1) & ", " & AltraArray(2) & ", " & AltraArray(3) & ", " & AltraArray(4) & ", " & AltraArray(5) & " e " & AltraArray(6) & ". "
        End If
    End Sub

    ''' <summary>
    ''' Draws the minimum safety-factor surface for the current method on the "FS" layer. Circular
    ''' surfaces are drawn as an arc with its centre and radii; generic surfaces are drawn as a
    ''' chain of segments. A boxed safety-factor label and a two-line legend go on the left of the
    ''' extent.
    ''' </summary>
    Public Sub DisegnaFSMin(ByVal dis As ICadDisegno)

        ' Emptying the layers of the other views leaves only the minimum surface visible.
        dis.Livelli.StatoVisibile("Superfici") = False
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

        dis.Livelli.Attiva("FS")
        dis.Livelli.StatoVisibile("FS") = True

        dis.SvuotaLivelloAttivo()

        Dim pa, pb, pf, pms As G2dPunto
        Dim col As System.Drawing.Color
        Dim dy, fs, fs_n, yf As Double
        Dim i, icen, isupf As Integer

        ' Picks the surface index, centre index and factor of the minimum for the active method.
        ' If gp_metodo matches none of the seven cases, all three keep their default of 0.
        If gp_metodo = MetodiStrisce.fellenius Then
            isupf = gp_supfel_min
            icen = gp_cenfel_min
            fs = gp_fsfell_min
        ElseIf gp_metodo = MetodiStrisce.bishop Then
            isupf = gp_supbis_min
            icen = gp_cenbis_min
            fs = gp_fsbish_min
        ElseIf gp_metodo = MetodiStrisce.janbusem Then
            isupf = gp_supjan_s_min
            icen = gp_cenjan_s_min
            fs = gp_fsjanb_s_min
        ElseIf gp_metodo = MetodiStrisce.janbucom Then
            isupf = gp_supjan_c_min
            icen = gp_cenjan_c_min
            fs = gp_fsjanb_c_min
        ElseIf gp_metodo = MetodiStrisce.morgprice Then
            isupf = gp_supmpr_min
            icen = gp_cenmpr_min
            fs = gp_fsmopr_min
        ElseIf gp_metodo = MetodiStrisce.spencer Then
            isupf = gp_supspe_min
            icen = gp_censpe_min
            fs = gp_fsspen_min
        ElseIf gp_metodo = MetodiStrisce.sarma Then
            isupf = gp_supsar_min
            icen = gp_censar_min
            fs = gp_fssarm_min
        End If

        ' Example: fs_n=1.3 and fs=1.25 keeps gp_col_scritic, while fs=1.3 switches to
        ' gp_col_scritik, because reaching the norm value counts as meeting it.
        fs_n = FsMinimoNorma()
        col = gp_col_scritic
        If fs >= fs_n Then col = gp_col_scritik

        Dim dx As Double
        Dim dmin, dmax, ymin, ymax As Double
        CalcolaLimiti(dmin, ymin, dmax, ymax)

        ' The mark size unit is the larger extent divided by 70, capped at 0.17. An extent of 7
        ' gives 0.1. Any extent above 11.9 gives 0.17, so for larger models only the band
        ' multipliers below change the sizes.
        dx = Max(dmax - dmin, ymax - ymin) / 70
        If dx > 0.17 Then dx = 0.17

        If gp_suprot = SuperficiRottura.circolare Then
            ' With no circular surfaces at all, nothing is drawn after the layer clearing.
            If gp_nsuptot = 0 Then Exit Sub
            Dim cen, pf2 As G2dPunto
            Dim x0 As Double

            cen = New G2dPunto(gp_xcentro(icen), gp_ycentro(icen))
            pa = New G2dPunto(gp_xpmin(isupf, icen), gp_ypmin(isupf, icen))
            pb = New G2dPunto(gp_xpmax(isupf, icen), gp_ypmax(isupf, icen))
            ' PuntoSuArco receives the centre, the start point and PI/8, and its result is the
            ' middle point passed to AggiungiArco together with pa and pb.
            pf2 = G2d.PuntoSuArco(cen, pa, PI / 8)

            With dis
                dis.Stili.AttivaStileTratto("Predefinito")
                dis.SvuotaLivelloAttivo()
                .Stili.AggiungiStileTratto(gp_spe_scritic)
                .AggiungiArco(pa, pf2, pb, , col)
                Dim allinP1 As G2d.Allineamento = New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.ScanPrecedente)
                ' The extent band picks the centre circle radius and the text heights dy and yf.
                ' Example: extent 50 gives dx=0.17, radius 0.34, dy=5.1 and yf=3.74.
                If Max(dmax - dmin, ymax - ymin) <= 10 Then
                    dis.AggiungiCerchio(cen, 1 * dx, , col)
                    dy = 60 * dx
                    yf = 50 * dx
                ElseIf Max(dmax - dmin, ymax - ymin) > 10 And Max(dmax - dmin, ymax - ymin) <= 20 Then
                    dis.AggiungiCerchio(cen, 1 * dx, , col)
                    dy = 40 * dx
                    yf = 35 * dx
                ElseIf Max(dmax - dmin, ymax - ymin) > 20 And Max(dmax - dmin, ymax - ymin) <= 100 Then
                    dis.AggiungiCerchio(cen, 2 * dx, , col)
                    dy = 30 * dx
                    yf = 22 * dx
                ElseIf Max(dmax - dmin, ymax - ymin) > 100 And Max(dmax - dmin, ymax - ymin) <= 250 Then
                    dis.AggiungiCerchio(cen, 4 * dx, , col)
                    dy = 31 * dx
                    yf = 21 * dx
                ElseIf Max(dmax - dmin, ymax - ymin) > 250 And Max(dmax - dmin, ymax - ymin) <= 400 Then
                    dis.AggiungiCerchio(cen, 6 * dx, , col)
                    dy = 31 * dx
                    yf = 21 * dx
                ElseIf Max(dmax - dmin, ymax - ymin) > 400 Then
                    dis.AggiungiCerchio(cen, 8.1 * dx, , col)
                    dy = 31 * dx
                    yf = 21 * dx
                End If
                Dim st_label As CadStileTesto = .Stili.AggiungiStileTesto(dy)
                ' The centre label is skipped for centre index 0. Coordinates are multiplied by
                ' 100 and shown without decimals, so a centre at (1.5, 6.25) reads "(150;625)".
                If icen <> 0 Then
                    .AggiungiTesto(cen, String.Format("({0:n0};{1:n0})", cen.x * 100, cen.y * 100), , allinP1, , col)
                End If

            End With
            pa = New G2dPunto(gp_xpmin(isupf, icen), gp_ypmin(isupf, icen))
            pb = New G2dPunto(gp_xpmax(isupf, icen), gp_ypmax(isupf, icen))

            ' Shifts the text origin 5 units left of dmin when gp_xorigi lies within 10 of dmin
            ' and the extent exceeds 10; otherwise the text starts at dmin.
            If (gp_xorigi - dmin) < 10 Then
                If Max(dmax - dmin, ymax - ymin) <= 10 Then
                    x0 = dmin
                Else
                    x0 = dmin - 5
                End If
            Else
                x0 = dmin
            End If

            ' The label sits at gp_yorigi when that is more than 70·dx above ymin; otherwise it is
            ' raised from ymin by a band-dependent offset. Example: dx=0.17, gp_yorigi=20 and
            ' ymin=0 gives 20 > 11.9, so y=20.
            If gp_yorigi - dx * 70 > ymin Then
                pms = New G2dPunto(x0, gp_yorigi)
            Else
                If Max(dmax - dmin, ymax - ymin) > 400 Then
                    pms = New G2dPunto(x0, ymin + dx * 100)
                ElseIf (Max(dmax - dmin, ymax - ymin) > 250) And (Max(dmax - dmin, ymax - ymin) <= 400) Then
                    pms = New G2dPunto(x0, ymin + dx * 80)
                ElseIf (Max(dmax - dmin, ymax - ymin) >= 100) And (Max(dmax - dmin, ymax - ymin) <= 250) Then
                    pms = New G2dPunto(x0, ymin + dx * 70)
                ElseIf (Max(dmax - dmin, ymax - ymin) < 100) And (Max(dmax - dmin, ymax - ymin) >= 30) Then
                    pms = New G2dPunto(x0, ymin + dx * 30)
                ElseIf (Max(dmax - dmin, ymax - ymin) < 30) Then
                    pms = New G2dPunto(x0, ymin + dx * 20)
                End If
            End If

            'TestoAttiviNeiCalcoli deve dare, come output, stringhe di testo
            Dim str, str1 As String
            str = ""
            str1 = ""
            ' Both legend sentences are built before the branch, since only the computed case
            ' shows them.
            TestoAttiviNeiCalcoli(str, str1)

            ' A factor of 1000 or more is treated as not computed. Then only a warning in
            ' gp_col_scritic is written, without radii or legend.
            If fs < 1000 Then
                dis.AggiungiSegmento(pa, cen, , col)
                dis.AggiungiSegmento(pb, cen, , col)

                'TESTO CON IL FS
                Dim stil As CadStileTesto
                stil = dis.Stili.AggiungiStileTesto(yf)
                Dim allinP2 As G2d.Allineamento = New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.NellaLinea)
                dis.AggiungiTesto(pms, String.Format("FATTORE DI SICUREZZA: {0:n3}", fs), , allinP2, , col)

                    ' The label style gets a border in the surface colour and a WhiteSmoke
                    ' background.
                    stil.UsaBordo = True
                    stil.UsaSfondo = True

                    stil.UsaBordo = True
                    stil.RiempimentoBordo.Colore = col
                    stil.RiempimentoSfondo.Colore = Color.WhiteSmoke

                ' The legend goes below the factor label by a band-dependent drop. Example: extent
                ' 80 gives 20·0.17 = 3.4 units.
                If Max(dmax - dmin, ymax - ymin) >= 450 Then
                    pf = New G2dPunto(pms.x, pms.y - dx * 70)
                ElseIf (Max(dmax - dmin, ymax - ymin) >= 250) And (Max(dmax - dmin, ymax - ymin) < 450) Then
                    pf = New G2dPunto(pms.x, pms.y - dx * 60)
                ElseIf (Max(dmax - dmin, ymax - ymin) >= 150) And (Max(dmax - dmin, ymax - ymin) < 250) Then
                    pf = New G2dPunto(pms.x, pms.y - dx * 40)
                ElseIf (Max(dmax - dmin, ymax - ymin) >= 100) And (Max(dmax - dmin, ymax - ymin) < 150) Then
                    pf = New G2dPunto(pms.x, pms.y - dx * 35)
                ElseIf (Max(dmax - dmin, ymax - ymin) >= 60) And (Max(dmax - dmin, ymax - ymin) < 100) Then
                    pf = New G2dPunto(pms.x, pms.y - dx * 20)
                ElseIf (Max(dmax - dmin, ymax - ymin) >= 30) And (Max(dmax - dmin, ymax - ymin) < 60) Then
                    pf = New G2dPunto(pms.x, pms.y - dx * 10)
                ElseIf (Max(dmax - dmin, ymax - ymin) < 30) Then
                    pf = New G2dPunto(pms.x, pms.y - dx * 5)
                End If

                Dim allinP3 As G2d.Allineamento = New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.NellaLinea)
                ' The two sentences go on separate lines through vbCrLf, in black.
                dis.AggiungiTesto(pf, str & vbCrLf & str1, , allinP3, , System.Drawing.Color.Black)
            Else
                Dim stil As CadStileTesto
                stil = dis.Stili.AggiungiStileTesto(yf)
                Dim allinP2 As G2d.Allineamento = New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.NellaLinea)
                dis.AggiungiTesto(pms, String.Format("FATTORE DI SICUREZZA NON CALCOLATO - Nessuna superficie"), , allinP2, , gp_col_scritic)

            End If

        ElseIf gp_suprot = SuperficiRottura.generica Then

            ' Generic surfaces: nothing is drawn when gp_nsuper is 0.
            If gp_nsuper = 0 Then Exit Sub

            dis.Stili.AggiungiStileTratto(gp_spe_scritic)
            dis.Stili.AttivaStileRetino("Predefinito")
            Dim allinP4 As G2d.Allineamento = New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.ScanPrecedente)
            ' Fixed offsets from ymin place the label and legend at dmin. Example: extent 500
            ' gives dx=0.17, so the label sits 25.5 above ymin, the legend 13.6 below it, and the
            ' text height is 3.57.
            If Max(dmax - dmin, ymax - ymin) >= 450 Then
                pms = New G2dPunto(dmin, ymin + dx * 150)
                pf = New G2dPunto(pms.x, pms.y - dx * 80)
                yf = 21 * dx
            ElseIf (Max(dmax - dmin, ymax - ymin) >= 250) And (Max(dmax - dmin, ymax - ymin) < 450) Then
                pms = New G2dPunto(dmin, ymin + dx * 110)
                pf = New G2dPunto(pms.x, pms.y - dx * 40)
                yf = 21 * dx
            ElseIf (Max(dmax - dmin, ymax - ymin) >= 150) And (Max(dmax - dmin, ymax - ymin) < 250) Then
                pms = New G2dPunto(dmin, ymin + dx * 90)
                pf = New G2dPunto(pms.x, pms.y - dx * 35)
                yf = 21 * dx
            ElseIf (Max(dmax - dmin, ymax - ymin) >= 100) And (Max(dmax - dmin, ymax - ymin) < 150) Then
                pms = New G2dPunto(dmin, ymin + dx * 75)
                pf = New G2dPunto(pms.x, pms.y - dx * 30)
                yf = 21 * dx
            ElseIf (Max(dmax - dmin, ymax - ymin) >= 60) And (Max(dmax - dmin, ymax - ymin) < 100) Then
                pms = New G2dPunto(dmin, ymin + dx * 60)
                pf = New G2dPunto(pms.x, pms.y - dx * 20)
                yf = 20 * dx
            ElseIf (Max(dmax - dmin, ymax - ymin) >= 30) And (Max(dmax - dmin, ymax - ymin) < 60) Then
                pms = New G2dPunto(dmin, ymin + dx * 40)
                pf = New G2dPunto(pms.x, pms.y - dx * 15)
                yf = 20 * dx
            ElseIf (Max(dmax - dmin, ymax - ymin) < 30) Then
                pms = New G2dPunto(dmin, ymin + dx * 20)
                pf = New G2dPunto(pms.x, pms.y - dx * 5)
                yf = 20 * dx
            End If

            Dim str1, str2 As String
            str1 = ""
            str2 = ""

            TestoAttiviNeiCalcoli(str1, str2)

            ' Joins consecutive points of surface isupf with gp_numpunt(isupf) − 1 segments; fewer
            ' than two points draws nothing.
            For i = 0 To gp_numpunt(isupf) - 2
                pa = New G2dPunto(gp_xspunto(i, isupf), gp_yspunto(i, isupf))
                pb = New G2dPunto(gp_xspunto(i + 1, isupf), gp_yspunto(i + 1, isupf))
                dis.AggiungiSegmento(pa, pb, , col)
            Next

            'TESTO CON IL FS
            Dim stil2 As CadStileTesto
            stil2 = dis.Stili.AggiungiStileTesto(yf)
            Dim allinP5 As G2d.Allineamento = New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.NellaLinea)
            dis.AggiungiTesto(pms, String.Format("FATTORE DI SICUREZZA: {0:n3}", fs), , allinP5, , col)

                stil2.UsaBordo = True
                stil2.UsaSfondo = True

                stil2.UsaBordo = True
                stil2.RiempimentoBordo.Colore = col
                stil2.RiempimentoSfondo.Colore = Color.WhiteSmoke


            ' The legend uses the same right alignment as the factor label, two lines in black.
            dis.AggiungiTesto(pf, str1 & vbCrLf & str2, , allinP5, , System.Drawing.Color.Black)

        End If

    End Sub

End Module

' Builds a rockfall model from shared input data, runs the trajectory calculation and draws the
' input and the results on a CAD drawing. The input sits in shared cm_* arrays and scalars:
' profile vertices, terrains, barriers, release data and options. CalcolaTraiettorie copies them
' into a GeoCadutaMassi2D model and stores the result in cm_cin_rm. Each routine here that reads
' results returns at once while cm_cin_rm is Nothing, so a failed or not yet run calculation draws
' nothing. The drawing routines size text and line widths from the profile extent given by
' MassimiVers, and reuse named styles across calls, rewriting their sizes each time.
Imports IS_Geotecnica
Imports MideVan
Imports OmniaEst.Geo

Module ModuleCadutaMAssi
    Private Const NULLOPERSCIVOLA As Double = 0.00001 '[m]
    Private Const NULLOPERRIMBALZO As Double = 0.000000001 '[m]
    Private Const NULLOPERTRAIETTORIA As Double = 0 '[m]
    ''' <summary>
    ''' Sound player for segment collisions, created and loaded on first use in DisegnaTraiettorieTR
    ''' and then kept for the module's lifetime, so the resource is read once.
    ''' </summary>
    Private m_sndRocce As Media.SoundPlayer

    ''' <summary>
    ''' Creates the drawing layers the other routines switch to or write on. Each layer is created
    ''' only when it is missing, so calling this again on a drawing that already has them leaves
    ''' their current states untouched.
    ''' </summary>
    Public Sub PreparaLayerMinicad(ByVal dis As ICadDisegno)
        'Disegni Versante
        If Not dis.Livelli.Contiene("Versante_r") Then
            ' Background fill layer; not selectable, so clicks fall through to the profile element
            ' drawn on the Versante layer above it.
            dis.Livelli.Crea("Versante_r", False)
            dis.Livelli.StatoSelezionabile("Versante_r") = False
        End If
        If Not dis.Livelli.Contiene("Versante") Then
            ' Versante, masso and barriere hold the interactive elements, so these are the only
            ' layers made selectable, trappable and readable.
            dis.Livelli.Crea("Versante", False)
            dis.Livelli.StatoSelezionabile("Versante") = True
            dis.Livelli.StatoIntrappolabile("Versante") = True
            dis.Livelli.StatoLeggibile("Versante") = True
        End If
        If Not dis.Livelli.Contiene("info1") Then
            dis.Livelli.Crea("info1", False)
            dis.Livelli.StatoSelezionabile("info1") = False
        End If
        If Not dis.Livelli.Contiene("Temp1") Then
            dis.Livelli.Crea("Temp1", False)
            dis.Livelli.StatoSelezionabile("Temp1") = False
        End If
        If Not dis.Livelli.Contiene("masso") Then
            dis.Livelli.Crea("masso", False)
            dis.Livelli.StatoSelezionabile("masso") = True
            dis.Livelli.StatoIntrappolabile("masso") = True
            dis.Livelli.StatoLeggibile("masso") = True
        End If
        If Not dis.Livelli.Contiene("barriere") Then
            dis.Livelli.Crea("barriere", False)
            dis.Livelli.StatoSelezionabile("barriere") = True
            dis.Livelli.StatoIntrappolabile("barriere") = True
            dis.Livelli.StatoLeggibile("barriere") = True
        End If
        If Not dis.Livelli.Contiene("Traiettoria") Then
            dis.Livelli.Crea("Traiettoria", False)
            dis.Livelli.StatoSelezionabile("Traiettoria") = False
        End If
        If Not dis.Livelli.Contiene("TraiettoriaTR") Then
            dis.Livelli.Crea("TraiettoriaTR", False)
            dis.Livelli.StatoSelezionabile("TraiettoriaTR") = False
        End If
    End Sub

    ''' <summary>
    ''' Draws the profile once more as a plain light gray polyline through every vertex. It still
    ''' shows the slope if the PrxVersante element is removed.
    ''' </summary>
    Public Sub DisegnaProfilo(ByVal dis As ICadDisegno)
        ' Ulteriore disegno del profilo per protezioni da rimozione accidentale di PrxVersante
        dis.Stili.AttivaStileTratto(0)
        ' Polyline sized to the vertex count, then filled by index; with zero vertices it stays
        ' empty.
        Dim pol As New G2dPolilinea(cm_vrs_VertNum)
        For cnt As Integer = 0 To cm_vrs_VertNum - 1
            pol.Vertice(cnt) = New G2dPunto(cm_vrs_VertX(cnt), cm_vrs_VertZ(cnt))
        Next cnt
        dis.AggiungiPolilinea(pol, , Color.LightGray)
    End Sub

    ''' <summary>
    ''' Draws the slope: a shaded area below the profile, the PrxVersante element and, when qf is
    ''' set, overall width and height dimensions. attL controls whether the routine switches layers
    ''' itself: the fill goes on Versante_r and the element on Versante, and each switch happens
    ''' only if the layer exists.
    ''' </summary>
    Public Sub DisegnaVersante(ByVal dis As ICadDisegno, ByVal td As Integer, ByVal qf As Boolean, ByVal attL As Boolean)
        If attL Then
            If dis.Livelli.Contiene("Versante_r") Then
                dis.Livelli.Attiva("Versante_r")
            End If
        End If

        Dim minx As Double, minz As Double, maxx As Double, maxz As Double
        ' MassimiVers takes its arguments in max-then-min order, so the locals are passed as maxx,
        ' maxz, minx, minz.
        MassimiVers(maxx, maxz, minx, minz)

        'Disegno semitono
        Dim st As CadStileRetino = dis.Stili.AggiungiStileRetino(True)
        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Gradiente
        st.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.Tratteggio
        st.Riempimento.MotivoColore = Color.Gray

        ' The fill polygon follows the profile left to right and then closes through a box below
        ' it. Example: profile from (0,500) to (1000,100) with minz = 100 gives extra vertices
        ' (1000,100), (1000,0), (0,0), (0,500) and back to the start, with ds = 100 setting the
        ' depth under the lowest point.
        Dim semit As New G2dPoligono
        Dim ds As Double = 100
        For i As Integer = 0 To cm_vrs_VertNum - 1
            semit.Aggiungi(New G2dPunto(cm_vrs_VertX(i), cm_vrs_VertZ(i)))
        Next i
        ' Right edge of the box starts at the height of the last profile vertex, so the fill meets
        ' the profile with no gap even when that vertex is not at maxx.
        semit.Aggiungi(New G2dPunto(maxx, semit.Vertice(cm_vrs_VertNum - 1).y))
        semit.Aggiungi(New G2dPunto(maxx, minz - ds))
        semit.Aggiungi(New G2dPunto(minx, minz - ds))
        semit.Aggiungi(New G2dPunto(minx, semit.Vertice(0).y))
        ' Repeats the first vertex so the polygon is closed explicitly.
        semit.Aggiungi(semit.Vertice(0))

        Call dis.AggiungiPoligono(semit, , Color.LightGray)

        If attL Then
            If dis.Livelli.Contiene("Versante") Then
                dis.Livelli.Attiva("Versante")
            End If
        End If

        ' The profile element is added after the fill, so it lies over the shaded area.
        Call dis.AggiungiElemento(New PrxVersante(td, True))

        If qf Then
            'Preparo lo stile delle cote
            Const ds1 As Double = 100
            Dim co1 As G2dPunto, co2 As G2dPunto, co3 As G2dPunto
            Dim tes As String, sle As CadStileQuota
            ' Dimension text height scales with the larger side of the profile extent, divided by
            ' 100 and never below 0.01. Example: a 5000 by 2000 extent gives a height of 50.
            Dim scf As Single = Math.Max((maxx - minx) / 100.0F, (maxz - minz) / 100.0F)
            scf = Math.Max(scf, 0.01)
            sle = New CadStileQuota()
            sle = dis.Stili.AggiungiStileQuota(scf, "Arial", True)
            sle.DimensioniStile = Cad.DimensioniStile.InMetri
            sle.UsaSfondoTesto = True
            sle.UsaBordoTesto = True
            sle.TrattoBordoTesto.Spessore = 0.01F
            sle.RiempimentoBordoTesto.Tipo = CadDatiTinta.TipoRetino.Colore
            sle.RiempimentoBordoTesto.Colore = Color.Black
            sle.RiempimentoSfondoTesto.Tipo = CadDatiTinta.TipoRetino.Colore
            sle.RiempimentoSfondoTesto.Colore = Color.WhiteSmoke

            co1 = New G2dPunto(minx, minz - ds1)
            co2 = New G2dPunto(maxx, minz - ds1)
            co3 = New G2dPunto(0.5 * (minx + maxx), minz - 2 * ds1)
            ' Coordinates are divided by 100 to show metres. Example: minx = 0 and maxx = 5000
            ' gives the label "50.00 [m]".
            tes = String.Format("{0:N2} [m]", (maxx - minx) / 100.0)
            Call dis.AggiungiQuota(co1, co2, co3, Cad.TipoQuota.Orizzontale, tes, G2d.Allineamento.SottoCentro)

            co1 = New G2dPunto(minx, maxz)
            co2 = New G2dPunto(minx, minz)
            ' Vertical dimension placed 100 units left of the profile, with its text at mid
            ' height.
            co3 = New G2dPunto(minx - ds1, 0.5 * (maxz + minz))
            tes = String.Format("{0:N2} [m]", (maxz - minz) / 100.0)
            Call dis.AggiungiQuota(co1, co2, co3, Cad.TipoQuota.Verticale, tes, G2d.Allineamento.SopraCentro)
        End If
    End Sub

    ''' <summary>
    ''' Returns the bounding box of the profile vertices through the ByRef arguments. Note the
    ''' order: both maxima first, then both minima. It reads index 0 before the loop, so the profile
    ''' needs at least one vertex.
    ''' </summary>
    Public Sub MassimiVers(ByRef Xmax As Double, ByRef Zmax As Double, ByRef Xmin As Double, ByRef Zmin As Double)
        Xmax = cm_vrs_VertX(0)
        Zmax = cm_vrs_VertZ(0)
        Xmin = cm_vrs_VertX(0)
        Zmin = cm_vrs_VertZ(0)
        For cnt As Integer = 0 To cm_vrs_VertNum - 1
            Xmax = Math.Max(Xmax, cm_vrs_VertX(cnt))
            Zmax = Math.Max(Zmax, cm_vrs_VertZ(cnt))
            Xmin = Math.Min(Xmin, cm_vrs_VertX(cnt))
            Zmin = Math.Min(Zmin, cm_vrs_VertZ(cnt))
        Next cnt
    End Sub

    ''' <summary>
    ''' Highlights profile segment ind (from vertex ind to ind+1) in the colour of that segment's
    ''' terrain. The active layer is cleared first, so only the latest selection stays visible, and
    ''' an index of -1 just clears the highlight.
    ''' </summary>
    Public Sub DisegnaSegSel(ByVal dis As ICadDisegno, ByVal ind As Integer)
        dis.SvuotaLivelloAttivo()
        If ind < 0 Then Exit Sub
        ' Valid segment indices run from 0 to VertNum - 2, because a segment needs a following
        ' vertex.
        If ind >= cm_vrs_VertNum - 1 Then Exit Sub

        Dim p0 As G2dPunto, p1 As G2dPunto
        p0 = New G2dPunto(cm_vrs_VertX(ind), cm_vrs_VertZ(ind))
        p1 = New G2dPunto(cm_vrs_VertX(ind + 1), cm_vrs_VertZ(ind + 1))

        Dim sot As CadStileTratto = dis.Stili.AggiungiStileTratto(1.0F, True)

        ' The colour comes from the terrain assigned to the segment's start vertex, which is how
        ' the profile maps terrains to segments throughout this module.
        Call dis.AggiungiSegmento(p0, p1, , cm_ter_colr(cm_vrs_PunTer(ind)))
    End Sub

    ''' <summary>
    ''' Writes, at the midpoint of each profile segment, a label with the terrain name and its Rn,
    ''' Rt and Delta values.
    ''' </summary>
    Public Sub DisegnaInfoTer(ByVal dis As ICadDisegno)
        Dim minx As Double, minz As Double, maxx As Double, maxz As Double
        MassimiVers(maxx, maxz, minx, minz)

        Dim stl As CadStileTesto
        ' Text height is the larger extent divided by 150, with a floor of 0.01. Example: a 3000
        ' extent gives 20.
        Dim scf As Single = Math.Max((maxx - minx) / 150.0F, (maxz - minz) / 150.0F)
        scf = Math.Max(scf, 0.01)
        stl = New CadStileTesto()
        stl = dis.Stili.AggiungiStileTesto(scf, "Arial", True)
        stl.DimensioniStile = Cad.DimensioniStile.InMetri
        stl.UsaSfondo = True
        stl.UsaBordo = True
        stl.TrattoBordo.Spessore = 0.01F
        stl.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl.RiempimentoBordo.Colore = Color.Black
        stl.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl.RiempimentoSfondo.Colore = Color.WhiteSmoke

        ' One label per segment: the loop stops at VertNum - 2 because vertex i+1 is read.
        For i As Integer = 0 To cm_vrs_VertNum - 2
            Dim p0 As New G2dPunto(cm_vrs_VertX(i), cm_vrs_VertZ(i))
            Dim p1 As New G2dPunto(cm_vrs_VertX(i + 1), cm_vrs_VertZ(i + 1))
            Dim mp As G2dPunto = G2d.PuntoMedio(p0, p1)
            ' Terrain data are looked up through the start vertex's terrain index, as in
            ' DisegnaSegSel.
            Dim tes As String = cm_ter_desc(cm_vrs_PunTer(i)) + vbCrLf + "- Rn = " + cm_ter_Rn(cm_vrs_PunTer(i)).ToString + vbCrLf + "- Rt = " + cm_ter_Rt(cm_vrs_PunTer(i)).ToString + vbCrLf + "- Delta = " + cm_ter_De(cm_vrs_PunTer(i)).ToString
            ' Label moved 10 units down from the midpoint so it sits just under the profile line.
            Call dis.AggiungiTesto(mp.Traslato(0, -10), tes, 0)
        Next i
    End Sub

    ''' <summary>
    ''' Adds one PrxMasso element for the release data.
    ''' </summary>
    Public Sub DisegnaMasso(ByVal dis As ICadDisegno, ByVal val As Boolean, ByVal td As Integer)
        dis.AggiungiElemento(New PrxMasso(td, True))
    End Sub

    ''' <summary>
    ''' Adds one PrxBarriere element per barrier, passing the barrier index so each element reads
    ''' its own entry; TesCoor and Tes are handed to every element unchanged.
    ''' </summary>
    Public Sub DisegnaBarriera(ByVal dis As ICadDisegno, ByVal TesCoor As Boolean, ByVal Tes As Boolean)
        For i As Integer = 0 To cm_bar_num - 1
            dis.AggiungiElemento(New PrxBarriere(TesCoor, Tes, i))
        Next i
    End Sub

    ''' <summary>Disegna le traiettorie effettuate</summary>
    ''' <param name="tiptr">Indice del tipo di traiettoria: 1=Tmax; 2=Vmax; 3=Emax; 4=Dmax</param>
    Public Sub DisegnaTraiettorie(ByVal dis As ICadDisegno, ByVal tiptr As Integer)
        ' Nothing to draw until a calculation has filled cm_cin_rm.
        If cm_cin_rm Is Nothing Then Exit Sub
        Dim minx As Double, minz As Double, maxx As Double, maxz As Double
        MassimiVers(maxx, maxz, minx, minz)
        ' Width and height are floored at 1 so a flat or single-point profile still gives positive
        ' style sizes.
        Dim dx As Double = Math.Max(maxx - minx, 1.0)
        Dim dz As Double = Math.Max(maxz - minz, 1.0)
        ' Text height is 1/150 and line width 1/6000 of the larger extent, with floors of 0.01 and
        ' 0.001. Example: a 12000 by 4000 extent gives a text height of 80 and a line width of 2.
        Dim scf As Single = Math.Max(dx, dz) / 150.0F
        scf = Math.Max(scf, 0.01)
        Dim scl As Single = Math.Max(dx, dz) / 6000.0F
        scl = Math.Max(scl, 0.001)

        Dim sty As CadStileTratto
        ' The named style is created on the first call and reused afterwards, but its width is
        ' rewritten on every call so it follows the current profile extent.
        If Not dis.Stili.ContieneStileTratto("Traiet_Tratto0") Then
            sty = dis.Stili.AggiungiStileTratto("Traiet_Tratto0", 1.0F, False)
        Else
            sty = dis.Stili.StileTratto("Traiet_Tratto0")
        End If
        sty.Tratto.Spessore = scl
        sty.DimensioniStile = Cad.DimensioniStile.InMetri
        sty.UsaRiempimento = False

        Dim stl As CadStileTesto
        If Not dis.Stili.ContieneStileTesto("Traiet_Testo0") Then
            stl = dis.Stili.AggiungiStileTesto("Traiet_Testo0", 1.0F, "Arial", False)
        Else
            stl = dis.Stili.StileTesto("Traiet_Testo0")
        End If
        stl.Testo.Altezza = scf
        stl.DimensioniStile = Cad.DimensioniStile.InMetri
        stl.UsaSfondo = True
        stl.UsaBordo = True
        stl.TrattoBordo.Spessore = scl
        stl.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl.RiempimentoBordo.Colore = Color.Black
        stl.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl.RiempimentoSfondo.Colore = Color.GreenYellow

        ' Trajectories are added from last to first, so trajectory 0 is added to the drawing last.
        For i As Integer = cm_cin_rm.DatiTraiettorie.NumeroTraiettorie - 1 To 0 Step -1
            Dim pol As G2dPolilinea = Nothing
            ' Builds the polyline of trajectory i from its events; see TraiettoriaMasso.
            TraiettoriaMasso(i, pol)
            ' Colour depends on where this trajectory's value falls between the extremes of the
            ' chosen quantity.
            Dim ctr As Color = ColoreTraiettoria(i, tiptr)
            Call dis.AggiungiPolilinea(pol, , ctr, sty.Indice)
        Next i
    End Sub

    ''' <summary>
    ''' Maps trajectory im to a colour between cm_col_traMin and cm_col_traMax according to the
    ''' quantity picked by tiptr (1 to 4). Any other tiptr, or a missing result, gives a fixed
    ''' colour.
    ''' </summary>
    Public Function ColoreTraiettoria(ByVal im As Integer, ByVal tiptr As Integer) As Color
        If cm_cin_rm Is Nothing Then Return Color.Black

        Dim iwem As Integer, iwmm As Integer, iwdm As Integer, iwer As Integer
        Dim wem As Double, wdm As Double
        Dim rap As Double, Y As Double

        Select Case tiptr
            Case 1
                ' The first call returns the extremes over all trajectories. wem and wdm are then
                ' used as the top and bottom of the range; the second call gives this trajectory's
                ' own value Y.
                cm_cin_rm.TraiettoriaTmax(iwem, iwmm, wem, iwer, iwdm, wdm)
                Y = cm_cin_rm.TraiettoriaTmax(im)
            Case 2
                cm_cin_rm.TraiettoriaVmax(iwem, iwmm, wem, iwer, iwdm, wdm)
                Y = cm_cin_rm.TraiettoriaVmax(im)
            Case 3
                cm_cin_rm.TraiettoriaEmax(iwem, iwmm, wem, iwer, iwdm, wdm)
                Y = cm_cin_rm.TraiettoriaEmax(im)
            Case 4
                cm_cin_rm.TraiettoriaDmax(iwem, iwmm, wem, iwer, iwdm, wdm)
                Y = cm_cin_rm.TraiettoriaDmax(im)
            Case Else
                Return cm_col_traMedia
        End Select

        ' Linear position inside the range. Example: wdm = 2, wem = 10 and Y = 6 give rap = 0.5,
        ' the colour halfway between the two ends.
        rap = (Y - wdm) / (wem - wdm)
        ' When all trajectories share the same value, wem equals wdm and the division gives NaN
        ' (0/0) or an infinity, so the mean colour is used instead.
        If Double.IsNaN(rap) OrElse Double.IsInfinity(rap) Then
            Return cm_col_traMedia
        End If

        Return Col.ColoreMedio(cm_col_traMin, cm_col_traMax, rap)

    End Function

    ''' <summary>Disegna la posizione dei massi al tempo corrente</summary>
    ''' <param name="tiptr">Indice del tipo di traiettoria: 1=Tmax; 2=Vmax; 3=Emax; 4=Dmax</param>
    Public Sub DisegnaTraiettorieTR(ByVal dis As ICadDisegno, ByVal tiptr As Integer)
        ' Draws every boulder at the current replay time cm_tr_t as a circle. It can also play a
        ' sound at each new event and label the boulder of the extreme trajectory for the chosen
        ' quantity.
        If cm_cin_rm Is Nothing Then Exit Sub
        Dim minx As Double, minz As Double, maxx As Double, maxz As Double
        MassimiVers(maxx, maxz, minx, minz)
        ' Same extent floors and text and line sizes as DisegnaTraiettorie, and the same named
        ' styles, so both routines share one look.
        Dim dx As Double = Math.Max(maxx - minx, 1.0)
        Dim dz As Double = Math.Max(maxz - minz, 1.0)
        Dim scf As Single = Math.Max(dx, dz) / 150.0F
        scf = Math.Max(scf, 0.01)
        Dim scl As Single = Math.Max(dx, dz) / 6000.0F
        scl = Math.Max(scl, 0.001)

        Dim sty As CadStileTratto
        If Not dis.Stili.ContieneStileTratto("Traiet_Tratto0") Then
            sty = dis.Stili.AggiungiStileTratto("Traiet_Tratto0", 1.0F, False)
        Else
            sty = dis.Stili.StileTratto("Traiet_Tratto0")
        End If
        sty.Tratto.Spessore = scl
        sty.DimensioniStile = Cad.DimensioniStile.InMetri
        sty.UsaRiempimento = False

        Dim stl As CadStileTesto
        If Not dis.Stili.ContieneStileTesto("Traiet_Testo0") Then
            stl = dis.Stili.AggiungiStileTesto("Traiet_Testo0", 1.0F, "Arial", False)
        Else
            stl = dis.Stili.StileTesto("Traiet_Testo0")
        End If
        stl.Testo.Altezza = scf
        stl.DimensioniStile = Cad.DimensioniStile.InMetri
        stl.UsaSfondo = True
        stl.UsaBordo = True
        stl.TrattoBordo.Spessore = scl
        stl.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl.RiempimentoBordo.Colore = Color.Black
        stl.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl.RiempimentoSfondo.Colore = Color.GreenYellow

        ' Event index filled in by PuntoSuTraiettoria for each boulder; -1 until the first call
        ' sets it.
        Dim cev As Integer = -1

        ' Suono
        If m_sndRocce Is Nothing Then
            m_sndRocce = New Media.SoundPlayer(My.Resources.rb_rocce_1)
            m_sndRocce.Load()
        End If
        Dim msp As Media.SoundPlayer = m_sndRocce

        For i As Integer = 0 To cm_cin_rm.DatiTraiettorie.NumeroTraiettorie - 1
            Dim Xt As G2dPunto = Nothing, Vt As G2dVettore = Nothing, P As Double = Nothing
            ' Gives the position, velocity vector and the value P at time cm_tr_t for trajectory
            ' i, plus the index of the event in progress.
            cm_cin_rm.PuntoSuTraiettoria(i, cm_tr_t, Xt, Vt, P, cev)

            ' Sonoro
            If cm_audio AndAlso i = 0 AndAlso cev > 0 AndAlso cev <> cm_tr_ir Then
                cm_tr_ir = cev
                Select Case cm_cin_rm.DatiTraiettorie.Traiettoria(i).Evento(cev).Tipo
                    Case GeoCadutaMassi2D.TipoEvento.CollisioneSuSegmento
                        ' Stop before Play restarts the clip when collisions come faster than it
                        ' lasts.
                        msp.Stop()
                        msp.Play()
                    Case GeoCadutaMassi2D.TipoEvento.CollisioneSuBarriera
                        System.Media.SystemSounds.Exclamation.Play()
                    Case Else
                        System.Media.SystemSounds.Hand.Play()
                End Select
            End If

            Dim dmd As Double = cm_cin_rm.DatiTraiettorie.Traiettoria(i).Masso.Diametro
            Dim msm As Double = cm_cin_rm.DatiTraiettorie.Traiettoria(i).Masso.Massa

            Dim tev As String = String.Empty
            ' Eventi max
            Dim tmx As Boolean = True
            If tiptr = 2 Then
                Dim iwem As Integer, iwmm As Integer, iwdm As Integer, iwer As Integer
                Dim wem As Double, wdm As Double
                cm_cin_rm.TraiettoriaVmax(iwem, iwmm, wem, iwer, iwdm, wdm)
                If i <> iwem Then
                    tmx = False
                End If
            ElseIf tiptr = 3 Then
                Dim iwem As Integer, iwmm As Integer, iwdm As Integer, iwer As Integer
                Dim wem As Double, wdm As Double
                cm_cin_rm.TraiettoriaEmax(iwem, iwmm, wem, iwer, iwdm, wdm)
                If i <> iwem Then
                    tmx = False
                End If
            ElseIf tiptr = 4 Then
                Dim iwem As Integer, iwmm As Integer, iwdm As Integer, iwer As Integer
                Dim wem As Double, wdm As Double
                cm_cin_rm.TraiettoriaDmax(iwem, iwmm, wem, iwer, iwdm, wdm)
                If i <> iwem Then
                    tmx = False
                End If
            Else
                Dim iwem As Integer, iwmm As Integer, iwdm As Integer, iwer As Integer
                Dim wem As Double, wdm As Double
                cm_cin_rm.TraiettoriaTmax(iwem, iwmm, wem, iwer, iwdm, wdm)
                If i <> iwem Then
                    tmx = False
                End If
            End If

            ' The label also needs a valid event index, so nothing is written while cev is still
            ' negative.
            If tmx AndAlso cev >= 0 Then
                tev = TestoEvento(i, cev, Vt, dmd, msm, P)
            End If

            If Not String.IsNullOrEmpty(tev) Then
                ' The label is raised one fifth of the profile height above the boulder and joined
                ' to it by a leader segment.
                Dim txs As G2dPunto = Xt.Traslato(0, dz / 5.0)
                Call dis.AggiungiTesto(txs, tev, 0, G2d.Allineamento.SopraCentro, , , stl.Indice)
                Call dis.AggiungiSegmento(Xt, txs, , , sty.Indice)
            End If

            ' The circle is drawn for every boulder, labelled or not, sized from the boulder's
            ' diameter.
            Call dis.AggiungiCerchio(Xt, dmd)
        Next i
    End Sub

    ''' <summary>
    ''' Builds the multi-line label for event iev of trajectory itr: event number and time, the Rt,
    ''' Rn and delta parameters, what was hit, the motion type and speed (or the stop reason), then
    ''' diameter, mass and energy.
    ''' </summary>
    Private Function TestoEvento(ByVal itr As Integer, ByVal iev As Integer, ByVal vm As G2dVettore, _
                                 ByVal dm As Double, ByVal mm As Double, ByVal em As Double) As String
        Dim tev As String = String.Format("EVENTO [{0}]{2}SECONDO [{1:N2}]", iev, cm_tr_t, System.Environment.NewLine)
        Dim rt As Double = cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Evento(iev).ParamRt
        Dim rn As Double = cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Evento(iev).ParamRn
        Dim de As Double = cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Evento(iev).ParamDelta1
        tev += String.Format("{3}Rt ={0:N2}, Rn ={1:N2}, delta ={2:N1}[°]", rt, rn, de, System.Environment.NewLine)
        If cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Evento(iev).Tipo = GeoCadutaMassi2D.TipoEvento.CollisioneSuSegmento Then
            ' Segment and barrier indices are shown one-based, so internal index 0 appears as
            ' "Segmento [1]".
            tev += System.Environment.NewLine + String.Format("Segmento [{0}]", cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Evento(iev).Indice + 1)
        ElseIf cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Evento(iev).Tipo = GeoCadutaMassi2D.TipoEvento.CollisioneSuBarriera Then
            tev += System.Environment.NewLine + String.Format("Barriera [{0}]", cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Evento(iev).Indice + 1)
        End If
        If cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Evento(iev).Moto1 = GeoCadutaMassi2D.TipoMoto.Attritivo Then
            ' Speed is the length of the velocity vector divided by 100. Example: a vector of
            ' length 350 shows as "V =3.50 [m/s]".
            tev += String.Format("{1}Attritivo, V ={0:N2} [m/s]", vm.Modulo / 100.0, System.Environment.NewLine)
        ElseIf cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Evento(iev).Moto1 = GeoCadutaMassi2D.TipoMoto.Volo Then
            tev += String.Format("{1}Volo, V ={0:N2} [m/s]", vm.Modulo / 100.0, System.Environment.NewLine)
        Else
            ' When the event is neither sliding nor flight, the label says there is no motion and
            ' adds the stop reason if the trajectory records one.
            tev += System.Environment.NewLine + "*NESSUN MOTO*"
            If cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Arresto <> GeoCadutaMassi2D.TipoArresto.Nessuno Then
                tev += System.Environment.NewLine + "*ARRESTO PER: " + TestoArresto(cm_cin_rm.DatiTraiettorie.Traiettoria(itr).Arresto) + "*"
            End If
        End If
        tev += String.Format("{1}Diametro ={0:N1} [cm]", dm, System.Environment.NewLine)
        tev += String.Format("{1}Massa ={0:N2} [kg]", mm, System.Environment.NewLine)
        ' Energy is divided by 1000 for display. Example: 25000 prints as "Energia =25.000 [kJ]".
        tev += String.Format("{1}Energia ={0:N3} [kJ]", em / 1000.0, System.Environment.NewLine)
        Return tev
    End Function

    ''' <summary>
    ''' Draws up to four graphs along the slope from the section results: kinetic energy, velocity,
    ''' height above the profile and number of trajectories per section. The flags choose which
    ''' graphs appear; they are stacked downward below the profile in that order.
    ''' </summary>
    Public Sub DisegnaGrafici(ByVal dis As ICadDisegno, ByVal ene As Boolean, ByVal vel As Boolean, ByVal hpr As Boolean, ByVal ntr As Boolean)
        If cm_cin_rm Is Nothing Then Exit Sub
        Dim scf As Single
        ' iz0 and iz1 are the first and last sections crossed by at least one trajectory. The
        ' graphs' X axis covers only this span.
        Dim iz0 As Integer = -1
        For i As Integer = 0 To cm_cin_rm.DatiSezioni.NumeroSezioni - 1
            If cm_cin_rm.DatiSezioni.Sezione(i).NumTr > 0 Then
                iz0 = i
                Exit For
            End If
        Next i
        Dim iz1 As Integer = -1
        For i As Integer = cm_cin_rm.DatiSezioni.NumeroSezioni - 1 To 0 Step -1
            If cm_cin_rm.DatiSezioni.Sezione(i).NumTr > 0 Then
                iz1 = i
                Exit For
            End If
        Next i
        ' No section was reached, so there is nothing to plot.
        If iz0 < 0 Then Exit Sub
        If iz1 < 0 Then Exit Sub
        Dim px0 As Double = cm_cin_rm.DatiSezioni.Sezione(iz0).X
        Dim px1 As Double = cm_cin_rm.DatiSezioni.Sezione(iz1).X

        Dim minx As Double, minz As Double, maxx As Double, maxz As Double
        MassimiVers(maxx, maxz, minx, minz)
        ' Text height is the smaller of the profile extent and the reached span, divided by 150,
        ' with a floor of 0.01. Example: a 10000 extent and a 6000 span give 40.
        scf = Math.Max(maxx - minx, maxz - minz)
        scf = Math.Min(scf, CSng(px1 - px0))
        scf /= 150.0F
        scf = Math.Max(scf, 0.01F)

        ' Line width uses the same base divided by 1500, with a floor of 0.001. Example: a 6000
        ' span gives 4, and the axis style below is five times that.
        Dim scl As Single = Math.Max(maxx - minx, maxz - minz)
        scl = Math.Min(scl, CSng(px1 - px0))
        scl /= 1500.0F
        scl = Math.Max(scl, 0.001F)


        Dim sty0 As CadStileTratto
        If Not dis.Stili.ContieneStileTratto("Diagr_Tratto0") Then
            sty0 = dis.Stili.AggiungiStileTratto("Diagr_Tratto0", 1.0F, False)
        Else
            sty0 = dis.Stili.StileTratto("Diagr_Tratto0")
        End If
        sty0.Tratto.Spessore = scl * 5.0
        sty0.DimensioniStile = Cad.DimensioniStile.InMetri
        sty0.UsaRiempimento = False

        Dim sty1 As CadStileTratto
        If Not dis.Stili.ContieneStileTratto("Diagr_Tratto1") Then
            sty1 = dis.Stili.AggiungiStileTratto("Diagr_Tratto1", 1.0F, False)
        Else
            sty1 = dis.Stili.StileTratto("Diagr_Tratto1")
        End If
        sty1.Tratto.Spessore = scl
        ' Dash pattern scaled to the line width so dashes keep their look at any drawing size: 5
        ' widths on, 2.5 off.
        sty1.Tratto.Tratteggio = New Single() {5.0 * scl, 2.5 * scl}
        sty1.DimensioniStile = Cad.DimensioniStile.InMetri
        sty1.UsaRiempimento = False

        Dim sty2 As CadStileTratto
        If Not dis.Stili.ContieneStileTratto("Diagr_Tratto2") Then
            sty2 = dis.Stili.AggiungiStileTratto("Diagr_Tratto2", 1.0F, False)
        Else
            sty2 = dis.Stili.StileTratto("Diagr_Tratto2")
        End If
        sty2.Tratto.Spessore = scl
        sty2.Tratto.Tratteggio = New Single() {5.0 * scl, 2.5 * scl}
        sty2.DimensioniStile = Cad.DimensioniStile.InMetri
        sty2.UsaRiempimento = False

        Dim sty3 As CadStileTratto
        If Not dis.Stili.ContieneStileTratto("Diagr_Tratto3") Then
            sty3 = dis.Stili.AggiungiStileTratto("Diagr_Tratto3", 1.0F, False)
        Else
            sty3 = dis.Stili.StileTratto("Diagr_Tratto3")
        End If
        sty3.Tratto.Spessore = scl
        sty3.DimensioniStile = Cad.DimensioniStile.InMetri
        sty3.UsaRiempimento = True
        sty3.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        sty3.Riempimento.Colore = Color.Red

        Dim stl0 As CadStileTesto
        If Not dis.Stili.ContieneStileTesto("Diagr_Testo0") Then
            stl0 = dis.Stili.AggiungiStileTesto("Diagr_Testo0", 1.0F, "Arial", False)
        Else
            stl0 = dis.Stili.StileTesto("Diagr_Testo0")
        End If
        stl0.Testo.Altezza = scf
        stl0.DimensioniStile = Cad.DimensioniStile.InMetri
        stl0.UsaSfondo = True
        stl0.UsaBordo = True
        stl0.TrattoBordo.Spessore = scl
        stl0.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl0.RiempimentoBordo.Colore = Color.Black
        stl0.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl0.RiempimentoSfondo.Colore = Color.GreenYellow

        Dim stl1 As CadStileTesto
        If Not dis.Stili.ContieneStileTesto("Diagr_Testo1") Then
            stl1 = dis.Stili.AggiungiStileTesto("Diagr_Testo1", 1.0F, "Arial", False)
        Else
            stl1 = dis.Stili.StileTesto("Diagr_Testo1")
        End If
        stl1.Testo.Altezza = scf * 2.0
        stl1.DimensioniStile = Cad.DimensioniStile.InMetri
        stl1.UsaSfondo = True
        stl1.UsaBordo = True
        stl1.TrattoBordo.Spessore = scl
        stl1.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl1.RiempimentoBordo.Colore = Color.Black
        stl1.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
        stl1.RiempimentoSfondo.Colore = Color.WhiteSmoke

        Dim stl2 As CadStileTesto
        If Not dis.Stili.ContieneStileTesto("Diagr_Testo2") Then
            stl2 = dis.Stili.AggiungiStileTesto("Diagr_Testo2", 1.0F, "Arial", False)
        Else
            stl2 = dis.Stili.StileTesto("Diagr_Testo2")
        End If
        ' Title style, four times the base text height and without background or border.
        stl2.Testo.Altezza = scf * 4.0
        stl2.DimensioniStile = Cad.DimensioniStile.InMetri
        stl2.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Colore
        stl2.RiempimentoTesto.Colore = Color.Black

        Dim srt1 As CadStileRetino
        If Not dis.Stili.ContieneStileRetino("Diagr_Retino0") Then
            srt1 = dis.Stili.AggiungiStileRetino("Diagr_Retino0", False)
        Else
            srt1 = dis.Stili.StileRetino("Diagr_Retino0")
        End If
        srt1.DimensioniStile = Cad.DimensioniStile.InMetri
        srt1.UsaRiempimento = True
        ' Vertical white-to-whitesmoke gradient used as the plot background.
        srt1.Riempimento.Tipo = CadDatiTinta.TipoRetino.GradPerLinea
        srt1.Riempimento.GradLinAngolo = 90.0
        srt1.Riempimento.GradLinColore0 = Color.White
        srt1.Riempimento.GradLinColore1 = Color.WhiteSmoke

        ' The X axis vector spans the reached section range. The Y axis is as tall as that range
        ' or the profile height, whichever is smaller, so graphs stay no taller than they are
        ' wide.
        Dim svx As New G2dVettore(px1 - px0, 0)       ' Asse X
        Dim svy As New G2dVettore(0, Math.Min(px1 - px0, maxz - minz))      ' Asse Y
        ' The first graph's baseline sits one axis height plus 300 units below the lowest profile
        ' point, below the slope drawing.
        Dim pr0 As New G2dPunto(px0, minz - svy.v - 300.0)

        ' Grafico delle energie
        If ene Then
            ' Max and min series are collected separately because a section can have one extreme
            ' and not the other; sections whose index field is negative are left out of that
            ' series.
            Dim dx1 As New SDaVetDouble, dy1 As New SDaVetDouble
            Dim dx0 As New SDaVetDouble, dy0 As New SDaVetDouble
            For i As Integer = 0 To cm_cin_rm.DatiSezioni.NumeroSezioni - 1
                If cm_cin_rm.DatiSezioni.Sezione(i).IndMaxEcin >= 0 Then
                    ' X is divided by 100 for axis values in metres, and energy by 1000 for kJ.
                    dx1.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).X / 100.0)
                    dy1.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).MaxEcin / 1000.0)
                End If
                If cm_cin_rm.DatiSezioni.Sezione(i).IndMinEcin >= 0 Then
                    dx0.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).X / 100.0)
                    dy0.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).MinEcin / 1000.0)
                End If
            Next i

            Dim dg0 As New CadDisegniStandard.DatiGrafico
            Dim ds0(-1) As CadDisegniStandard.DatiSerie, dp0(-1) As CadDisegniStandard.DatiPallino
            ReDim ds0(1)
            ds0(0) = New CadDisegniStandard.DatiSerie(dx0.ToArray(), dy0.ToArray(), cm_col_grafMin, cm_col_grafMin, "Emin")
            ds0(1) = New CadDisegniStandard.DatiSerie(dx1.ToArray(), dy1.ToArray(), cm_col_grafMax, cm_col_grafMax, "Emax")
            ' The origin goes back to drawing units by multiplying by 100, at the leftmost first X
            ' of the two series.
            dg0.Origine = New G2dPunto(Math.Min(dx0.Elemento(0), dx1.Elemento(0)) * 100.0, pr0.y)
            dg0.AsseX = svx
            dg0.AsseY = svy
            dg0.NumeroDecimaliX = 1
            dg0.ValoriIntermediX = True
            dg0.NumeroDecimaliY = 2
            dg0.ValoriIntermediY = True
            ' More than one boulder means each section has a spread, so the title says min-max.
            If cm_mas_di_num > 1 Then
                dg0.Titolo = "Energia cinetica min-max"
            Else
                dg0.Titolo = "Energia cinetica"
            End If
            dg0.TitoloX = "X [m]"
            dg0.TitoloY = "E [kJ]"
            dg0.PuntiNotevoli = False
            Call CadDisegniStandard.DisegnaGrafico(dg0, ds0, dp0, dis, sty0.Indice, stl0.Indice, 1, 1, stl2.Indice, stl1.Indice, stl1.Indice, sty1.Indice, sty2.Indice, _
                                                   sty3.Indice, srt1.Indice)
            ' Each graph moves the next baseline down by 1.25 axis heights, leaving a quarter
            ' height as a gap.
            pr0 -= 1.25 * svy
        End If

        ' Grafico delle velocità
        If vel Then
            Dim dx1 As New SDaVetDouble, dy1 As New SDaVetDouble
            Dim dx0 As New SDaVetDouble, dy0 As New SDaVetDouble
            For i As Integer = 0 To cm_cin_rm.DatiSezioni.NumeroSezioni - 1
                If cm_cin_rm.DatiSezioni.Sezione(i).IndMaxVtr >= 0 Then
                    dx1.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).X / 100.0)
                    ' Velocity and height values are divided by 100 for m/s and m, like the X
                    ' axis.
                    dy1.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).MaxVtr / 100.0)
                End If
                If cm_cin_rm.DatiSezioni.Sezione(i).IndMinVtr >= 0 Then
                    dx0.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).X / 100.0)
                    dy0.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).MinVtr / 100.0)
                End If
            Next i

            Dim dg0 As New CadDisegniStandard.DatiGrafico
            Dim ds0(-1) As CadDisegniStandard.DatiSerie, dp0(-1) As CadDisegniStandard.DatiPallino
            ReDim ds0(1)
            ds0(0) = New CadDisegniStandard.DatiSerie(dx0.ToArray(), dy0.ToArray(), cm_col_grafMin, cm_col_grafMin, "Vmin")
            ds0(1) = New CadDisegniStandard.DatiSerie(dx1.ToArray(), dy1.ToArray(), cm_col_grafMax, cm_col_grafMax, "Vmax")
            dg0.Origine = New G2dPunto(Math.Min(dx0.Elemento(0), dx1.Elemento(0)) * 100.0, pr0.y)
            dg0.AsseX = svx
            dg0.AsseY = svy
            dg0.NumeroDecimaliX = 1
            dg0.ValoriIntermediX = True
            dg0.NumeroDecimaliY = 2
            dg0.ValoriIntermediY = True
            If cm_mas_di_num > 1 Then
                dg0.Titolo = "Velocità min-max"
            Else
                dg0.Titolo = "Velocità"
            End If
            dg0.TitoloX = "X [m]"
            dg0.TitoloY = "V [m/s]"
            dg0.PuntiNotevoli = False
            Call CadDisegniStandard.DisegnaGrafico(dg0, ds0, dp0, dis, sty0.Indice, stl0.Indice, 1, 1, stl2.Indice, stl1.Indice, stl1.Indice, sty1.Indice, sty2.Indice, _
                                                   sty3.Indice, srt1.Indice)
            pr0 -= 1.25 * svy
        End If

        ' Grafico delle altezze
        If hpr Then
            Dim dx1 As New SDaVetDouble, dy1 As New SDaVetDouble
            Dim dx0 As New SDaVetDouble, dy0 As New SDaVetDouble
            For i As Integer = 0 To cm_cin_rm.DatiSezioni.NumeroSezioni - 1
                If cm_cin_rm.DatiSezioni.Sezione(i).IndMaxHpr >= 0 Then
                    dx1.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).X / 100.0)
                    dy1.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).MaxHpr / 100.0)
                End If
                If cm_cin_rm.DatiSezioni.Sezione(i).IndMinHpr >= 0 Then
                    dx0.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).X / 100.0)
                    dy0.Aggiungi(cm_cin_rm.DatiSezioni.Sezione(i).MinHpr / 100.0)
                End If
            Next i

            Dim dg0 As New CadDisegniStandard.DatiGrafico
            Dim ds0(-1) As CadDisegniStandard.DatiSerie, dp0(-1) As CadDisegniStandard.DatiPallino
            ReDim ds0(1)
            ds0(0) = New CadDisegniStandard.DatiSerie(dx0.ToArray(), dy0.ToArray(), cm_col_grafMin, cm_col_grafMin, "Hmin")
            ds0(1) = New CadDisegniStandard.DatiSerie(dx1.ToArray(), dy1.ToArray(), cm_col_grafMax, cm_col_grafMax, "Hmax")
            dg0.Origine = New G2dPunto(Math.Min(dx0.Elemento(0), dx1.Elemento(0)) * 100.0, pr0.y)
            dg0.AsseX = svx
            dg0.AsseY = svy
            dg0.NumeroDecimaliX = 1
            dg0.ValoriIntermediX = True
            dg0.NumeroDecimaliY = 2
            dg0.ValoriIntermediY = True
            If cm_mas_di_num > 1 Then
                dg0.Titolo = "Altezza min-max"
            Else
                dg0.Titolo = "Altezza sul profilo"
            End If
            dg0.TitoloX = "X [m]"
            dg0.TitoloY = "h [m]"
            dg0.PuntiNotevoli = False
            Call CadDisegniStandard.DisegnaGrafico(dg0, ds0, dp0, dis, sty0.Indice, stl0.Indice, 1, 1, stl2.Indice, stl1.Indice, stl1.Indice, sty1.Indice, sty2.Indice, _
                                                   sty3.Indice, srt1.Indice)
            pr0 -= 1.25 * svy
        End If

        ' Grafico del numero di traiettorie
        If ntr Then
            ' Section count plot over every section from iz0 to iz1, including any section in
            ' between with zero trajectories. Arrays are sized iz1 - iz0 + 1 because VB array
            ' bounds are upper indices.
            Dim xs As Double() = New Double(iz1 - iz0) {}
            Dim ys As Double() = New Double(iz1 - iz0) {}
            For i As Integer = iz0 To iz1
                xs(i - iz0) = cm_cin_rm.DatiSezioni.Sezione(i).X / 100.0
                ys(i - iz0) = cm_cin_rm.DatiSezioni.Sezione(i).NumTr
            Next i

            Dim dg0 As New CadDisegniStandard.DatiGrafico
            Dim ds0(0) As CadDisegniStandard.DatiSerie, dp0(-1) As CadDisegniStandard.DatiPallino
            ds0(0) = New CadDisegniStandard.DatiSerie(xs, ys, cm_col_grafMedia, cm_col_grafMedia, "Ntr")
            ' The origin uses the first section of the reached span, converted back to drawing
            ' units.
            dg0.Origine = New G2dPunto(xs(0) * 100.0, pr0.y)
            dg0.AsseX = svx
            dg0.AsseY = svy
            dg0.NumeroDecimaliX = 1
            dg0.ValoriIntermediX = True
            dg0.NumeroDecimaliY = 2
            dg0.ValoriIntermediY = True
            If cm_mas_di_num > 1 Then
                dg0.Titolo = "Numero massi"
            Else
                dg0.Titolo = "Numero di massi"
            End If
            dg0.TitoloX = "X [m]"
            dg0.TitoloY = "n°"
            dg0.PuntiNotevoli = False
            Call CadDisegniStandard.DisegnaGrafico(dg0, ds0, dp0, dis, sty0.Indice, stl0.Indice, 1, 1, stl2.Indice, stl1.Indice, stl1.Indice, sty1.Indice, sty2.Indice, _
                                                   sty3.Indice, srt1.Indice)

        End If
    End Sub

    ''' <summary>
    ''' Fills pol with sample points along trajectory im for drawing. Each event stretch is split
    ''' into np parts by time, about one per 0.1 time units, with at least 5 parts for flight, at
    ''' least 2 otherwise, and at most 10.
    ''' </summary>
    Public Sub TraiettoriaMasso(ByVal im As Integer, ByRef pol As G2dPolilinea)
        pol = New G2dPolilinea
        ' The last event starts no sampled stretch, so the loop ends at NumeroEventi - 2.
        For i As Integer = 0 To cm_cin_rm.DatiTraiettorie.Traiettoria(im).NumeroEventi - 2
            Dim tpv As Double
            tpv = cm_cin_rm.TempoTraiettoria(im, i)            ' Tempo valido per il tratto
            ' CInt rounds to nearest, with halves going to even. Example: tpv = 0.34 gives 3.4, so
            ' np = 3; a sliding stretch keeps 3 and samples at 0.17 and 0.34.
            Dim np As Integer = CInt(tpv / 0.1)
            If cm_cin_rm.DatiTraiettorie.Traiettoria(im).Evento(i).Moto1 = GeoCadutaMassi2D.TipoMoto.Volo Then
                np = Math.Max(np, 5)
            Else
                np = Math.Max(np, 2)
            End If
            np = Math.Min(np, 10)
            ' j starts at 1, so the sample at the start time of a stretch is not added, only the
            ' inner points and its end.
            For j As Integer = 1 To np - 1
                Dim tpm As Double
                tpm = j * tpv / (np - 1)
                Dim Xt As G2dPunto, Vt As G2dVettore, P As Double
                ' Time tpm here is relative to the start of event i, unlike the absolute time used
                ' by the other overload.
                cm_cin_rm.PuntoSuTraiettoriaEvento(im, i, tpm, Xt, Vt, P)
                pol.Aggiungi(Xt)
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Richer version that also returns, for each sample, the value P divided by 1000 in ene and
    ''' the speed in vel. It samples every stretch at both ends with absolute times.
    ''' </summary>
    Public Sub TraiettoriaMasso(ByVal im As Integer, ByRef pol As G2dPolilinea, ByRef ene As SDaVetDouble, ByRef vel As SDaVetDouble)
        pol = New G2dPolilinea
        ene = New SDaVetDouble
        vel = New SDaVetDouble
        ' Ciclo sugli eventi
        For i As Integer = 0 To cm_cin_rm.DatiTraiettorie.Traiettoria(im).NumeroEventi - 2
            Dim tet As Double = cm_cin_rm.DatiTraiettorie.Traiettoria(im).Evento(i).Tempo       ' Tempo fisso dell'evento
            Dim tpd As Double = cm_cin_rm.TempoTraiettoria(im, i)                   ' Tempo variabile durante l'evento
            ' Between 10 and 50 samples per stretch. Example: a duration of 2.0 gives 20 samples
            ' spaced 2/19 apart, from the event time to the event time plus the duration.
            Dim np As Integer = CInt(tpd / 0.1)
            np = Math.Max(np, 10)
            np = Math.Min(np, 50)       ' Massimo 50 punti
            ' Ciclo sui punti dell'evento
            For j As Integer = 0 To np - 1
                ' Absolute time: the event's start time plus the offset. Because j includes 0 and
                ' np - 1, each stretch's end sample and the next stretch's start sample can both
                ' be added.
                Dim tpm As Double = tet + j * tpd / (np - 1)
                Dim Xt As G2dPunto, Vt As G2dVettore, P As Double, iev As Integer
                ' This call finds the event from the absolute time, unlike
                ' PuntoSuTraiettoriaEvento.
                cm_cin_rm.PuntoSuTraiettoria(im, tpm, Xt, Vt, P, iev)

                Call pol.Aggiungi(Xt)

                Dim v As Double = P
                v /= 1000.0                             ' da J a kJ
                ene.Aggiungi(v)

                Dim w As Double = Vt.Modulo             ' Velocità in cm/s da convertire in m/s
                Call vel.Aggiungi(w)
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Finds where the vertical line at X meets the profile and moves barrier ib's second point by
    ''' the same horizontal and vertical shift that takes its base from (Xv, Z0) to (X, profile
    ''' height). The barrier keeps its shape; its base point X0 and Z0 are left unchanged here.
    ''' Returns the profile height, or -1 if no segment is crossed.
    ''' </summary>
    Public Function ZBarrieraDaX(ByVal ib As Integer, ByVal X As Double, ByVal Xv As Double) As Double
        ' Calcolo della Z a cui si trova la barriera in base alla X
        ' Cerco il segmento su cui si trova la X della barriera
        For i As Integer = 0 To cm_vrs_VertNum - 2
            Dim p0 As New G2dPunto(cm_vrs_VertX(i), cm_vrs_VertZ(i))
            Dim p1 As New G2dPunto(cm_vrs_VertX(i + 1), cm_vrs_VertZ(i + 1))
            Dim sv As New G2dVettore(0, 1)              ' vettore parallelo alla z
            Dim ip As New G2dPunto(0, 0)                ' punto di intersezione
            ' Segments are tried left to right and the first hit wins, so where the profile
            ' overhangs, the earlier segment is used.
            If G2d.IntersecaSegmentoRetta(p0, p1, New G2dPunto(X, 0), sv, ip) Then
                ' Trovato il segmento su cui giace la barriera
                ' Shift della barriera alla X desiderata
                cm_bar_X1(ib) += X - Xv
                ' Example: Xv = 100, X = 150, Z0 = 40, Z1 = 90 and a profile height of 55 give X1
                ' + 50 and Z1 = 105, still 50 above the new base.
                cm_bar_Z1(ib) -= cm_bar_Z0(ib) - ip.y
                Return ip.y
            End If
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Shows warnings for a profile with fewer than 2 points, one whose first X is right of its
    ''' last X, or one with a zero-length segment. It only warns and returns nothing, so callers
    ''' cannot use it to stop a calculation.
    ''' </summary>
    Public Sub ControllaVersante()
        If cm_vrs_VertNum < 2 Then
            MessageBox.Show("Il pendio non è correttamente definito, occorrono almeno 2 punti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ' Only the two end vertices are compared, so the order of vertices in between is not
        ' checked here.
        If cm_vrs_VertNum > 1 AndAlso cm_vrs_VertX(0) > cm_vrs_VertX(cm_vrs_VertNum - 1) Then
            MessageBox.Show("L'ordine dei punti del profilo del pendio deve procedere da sinistra verso destra.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        For i As Integer = 0 To cm_vrs_VertNum - 2
            Dim p0 As New G2dPunto(cm_vrs_VertX(i), cm_vrs_VertZ(i))
            Dim p1 As New G2dPunto(cm_vrs_VertX(i + 1), cm_vrs_VertZ(i + 1))
            Dim lg As Double = G2d.DistanzaPuntoPunto(p0, p1)
            ' Segments shorter than 0.000001 count as zero length. The first one found shows one
            ' message and ends the checks.
            If lg <= 0.000001 Then
                MessageBox.Show("Il profilo del pendio contiene segmenti con lunghezza nulla.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Next i
    End Sub

    ''' <summary>Calcolo delle traiettorie</summary>
    Friend Sub EseguiCalcolo(ByVal frm As Form)
        Try
            Dim FrmExec As New FrmMsgEsecuzioneBgt
            FrmExec.MsgOpzioniChiusura = FrmMsgEsecuzioneBgt.OpzioniChiusura.AutoChiudi
            FrmExec.MsgFunzioneAvvio = AddressOf CalcolaTraiettorie
            FrmExec.MsgMostraMessaggi = True
            FrmExec.TopMost = True
            FrmExec.BringToFront()
            FrmExec.ShowDialog(frm)
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the shared input into a new GeoCadutaMassi2D model in a fixed order: terrains,
    ''' profile, barriers (each with its own terrain), one release point, then options. It then runs
    ''' the calculation and stores the result in cm_cin_rm, where the drawing routines read it.
    ''' Progress goes to the dialog's message listener.
    ''' </summary>
    Private Sub CalcolaTraiettorie(ByVal ies As IMsgEsecuzione)
        cm_usato = True

        ies.MsgAscoltatore.Messaggio("*** AVVIO ANALISI ***", Msg.TipoMessaggio.Info)
        ' DoEvents after each message lets the dialog repaint while this runs.
        Application.DoEvents()

        ies.MsgAscoltatore.Messaggio(" - Creazione modello.", Msg.TipoMessaggio.Info)
        Application.DoEvents()

        Dim cm As New GeoCadutaMassi2D()
        ' Profile terrains are added first, so their model indices match cm_ter_* indices and the
        ' terrain index stored with each profile vertex stays valid.
        cm.SvuotaTerreni()
        For i As Integer = 0 To cm_ter_Num - 1
            cm.AggiungiTerreno()
            cm.TipoTerreno(i).Nome = cm_ter_desc(i)
            cm.TipoTerreno(i).Rn = cm_ter_Rn(i)
            cm.TipoTerreno(i).DevRn = cm_ter_Rn_Sdev(i)
            cm.TipoTerreno(i).Rt = cm_ter_Rt(i)
            cm.TipoTerreno(i).DevRt = cm_ter_Rt_Sdev(i)
            cm.TipoTerreno(i).Delta = cm_ter_De(i)
            cm.TipoTerreno(i).DevDelta = cm_ter_De_Sdev(i)
        Next i

        cm.Profilo.Svuota()
        For i As Integer = 0 To cm_vrs_VertNum - 1
            ' Each vertex carries the terrain index of the segment that starts there.
            cm.Profilo.AggiungiVertice(New G2dPunto(cm_vrs_VertX(i), cm_vrs_VertZ(i)), cm_vrs_PunTer(i))
        Next i


        cm.SvuotaBarriere()
        Dim NumTer As Integer = cm.NumeroTerreni - 1
        For i As Integer = 0 To cm_bar_num - 1
            cm.AggiungiBarriera()
            ' The barrier just added is always the last one, so NumeroBarriere - 1 addresses it.
            cm.Barriera(cm.NumeroBarriere - 1).Punto0 = New G2dPunto(cm_bar_X0(i), cm_bar_Z0(i))
            cm.Barriera(cm.NumeroBarriere - 1).Punto1 = New G2dPunto(cm_bar_X1(i), cm_bar_Z1(i))
            cm.Barriera(cm.NumeroBarriere - 1).Nome = cm_bar_desc(i)
            ' The barrier type comes from the single shared value cm_bar_tipo: 0 is solid, 1 lets
            ' breakthrough happen, anything else is plastic.
            If cm_bar_tipo = 0 Then
                cm.Barriera(cm.NumeroBarriere - 1).Tipo = GeoCadutaMassi2D.TipoBarriera.Solida
            ElseIf cm_bar_tipo = 1 Then
                cm.Barriera(cm.NumeroBarriere - 1).Tipo = GeoCadutaMassi2D.TipoBarriera.SfondamentoConsentito
            Else
                cm.Barriera(cm.NumeroBarriere - 1).Tipo = GeoCadutaMassi2D.TipoBarriera.Plastica
            End If
            ' Each barrier gets its own terrain, appended after the profile terrains. Its index,
            ' NumeroTerreni - 1, is linked to the barrier, so barrier i uses terrain cm_ter_Num +
            ' i.
            cm.AggiungiTerreno()
            cm.TipoTerreno(cm.NumeroTerreni - 1).Nome = String.Format("Barriera {0}", i + 1)
            cm.TipoTerreno(cm.NumeroTerreni - 1).Rn = cm_bar_Rn
            cm.TipoTerreno(cm.NumeroTerreni - 1).DevRn = cm_bar_Rn_Sdv
            cm.TipoTerreno(cm.NumeroTerreni - 1).Rt = cm_bar_Rt
            cm.TipoTerreno(cm.NumeroTerreni - 1).DevRt = cm_bar_Rt_Sdv
            cm.TipoTerreno(cm.NumeroTerreni - 1).Delta = cm_bar_De
            cm.TipoTerreno(cm.NumeroTerreni - 1).DevDelta = cm_bar_De_Sdv
            cm.Barriera(cm.NumeroBarriere - 1).TipoTerreno = cm.NumeroTerreni - 1
        Next i

        cm.SvuotaPuntiDisgaggio()
        ' Exactly one release point is defined. cm_mas_tipo 0 releases from a point; any other
        ' value releases along the segment from point 0 to point 1.
        cm.AggiungiPuntoDisgaggio()
        If cm_mas_tipo = 0 Then
            cm.PuntoDisgaggio(0).Tipo = GeoCadutaMassi2D.TipoOrigine.Punto
            cm.PuntoDisgaggio(0).Punto0 = New G2dPunto(cm_mas_X0, cm_mas_Z0)
        Else
            cm.PuntoDisgaggio(0).Tipo = GeoCadutaMassi2D.TipoOrigine.Segmento
            cm.PuntoDisgaggio(0).Punto0 = New G2dPunto(cm_mas_X0, cm_mas_Z0)
            cm.PuntoDisgaggio(0).Punto1 = New G2dPunto(cm_mas_X1, cm_mas_Z1)
        End If
        cm.PuntoDisgaggio(0).Masso.Diametro = cm_mas_di_d
        cm.PuntoDisgaggio(0).Masso.DevDiametro = cm_mas_di_d_Sdev
        ' Density is derived from cm_mas_di_pv and the model's gravity option Gn, so changing Gn
        ' changes the density passed to the model.
        cm.PuntoDisgaggio(0).Masso.Densita = cm_mas_di_pv * 10.0 / (cm.OpzioniDiCalcolo.Gn / 100.0)
        cm.PuntoDisgaggio(0).Masso.Velocita = New G2dVettore(cm_mas_di_velH, cm_mas_di_velV)
        cm.PuntoDisgaggio(0).Masso.DevVelocita = New G2dVettore(cm_mas_di_velH_Sdev, cm_mas_di_velV_Sdev)
        ' Number of boulders released; the drawing routines use more than one to mean min-max
        ' graphs.
        cm.PuntoDisgaggio(0).NumeroMassi = cm_mas_di_num

        ' Fixed limits on simulated time and on the number of events per trajectory.
        cm.OpzioniDiCalcolo.MaxTempo = 600.0
        cm.OpzioniDiCalcolo.MaxEventi = 2000
        ' One switch sets all six random-scatter options together: 1 gives normal scatter, 2 gives
        ' SiDallaMedia, anything else turns scatter off.
        If cm_opz_scarto = 1 Then
            cm.OpzioniDiCalcolo.ScartoOrigineMassi = GeoCadutaMassi2D.TipoScarto.Normale
            cm.OpzioniDiCalcolo.ScartoDiametroMassi = GeoCadutaMassi2D.TipoScarto.Normale
            cm.OpzioniDiCalcolo.ScartoVelocitaMassi = GeoCadutaMassi2D.TipoScarto.Normale
            cm.OpzioniDiCalcolo.ScartoRtTerreno = GeoCadutaMassi2D.TipoScarto.Normale
            cm.OpzioniDiCalcolo.ScartoRnTerreno = GeoCadutaMassi2D.TipoScarto.Normale
            cm.OpzioniDiCalcolo.ScartoDeltaTerreno = GeoCadutaMassi2D.TipoScarto.Normale
        ElseIf cm_opz_scarto = 2 Then
            cm.OpzioniDiCalcolo.ScartoOrigineMassi = GeoCadutaMassi2D.TipoScarto.SiDallaMedia
            cm.OpzioniDiCalcolo.ScartoDiametroMassi = GeoCadutaMassi2D.TipoScarto.SiDallaMedia
            cm.OpzioniDiCalcolo.ScartoVelocitaMassi = GeoCadutaMassi2D.TipoScarto.SiDallaMedia
            cm.OpzioniDiCalcolo.ScartoRtTerreno = GeoCadutaMassi2D.TipoScarto.SiDallaMedia
            cm.OpzioniDiCalcolo.ScartoRnTerreno = GeoCadutaMassi2D.TipoScarto.SiDallaMedia
            cm.OpzioniDiCalcolo.ScartoDeltaTerreno = GeoCadutaMassi2D.TipoScarto.SiDallaMedia
        Else
            cm.OpzioniDiCalcolo.ScartoOrigineMassi = GeoCadutaMassi2D.TipoScarto.No
            cm.OpzioniDiCalcolo.ScartoDiametroMassi = GeoCadutaMassi2D.TipoScarto.No
            cm.OpzioniDiCalcolo.ScartoVelocitaMassi = GeoCadutaMassi2D.TipoScarto.No
            cm.OpzioniDiCalcolo.ScartoRtTerreno = GeoCadutaMassi2D.TipoScarto.No
            cm.OpzioniDiCalcolo.ScartoRnTerreno = GeoCadutaMassi2D.TipoScarto.No
            cm.OpzioniDiCalcolo.ScartoDeltaTerreno = GeoCadutaMassi2D.TipoScarto.No
        End If

        cm.OpzioniDiCalcolo.ScivolaTmin = cm_opz_scivse_tem
        cm.OpzioniDiCalcolo.ScivolaSmin = cm_opz_scivse_dis
        cm.OpzioniDiCalcolo.ScivolaVmin = cm_opz_scivse_vel

        ' Stop rule: 0 uses the velocity threshold, 1 the energy threshold, anything else both.
        ' The unused threshold gets a tiny positive value, leaving the chosen one to decide.
        If cm_opz_risStop = 0 Then      ' Velocità
            cm.OpzioniDiCalcolo.VelocitaArresto = cm_opz_risStop_vel
            cm.OpzioniDiCalcolo.EnergiaArresto = 0.00000001
        ElseIf cm_opz_risStop = 1 Then      ' Energia
            cm.OpzioniDiCalcolo.VelocitaArresto = 0.00000001
            cm.OpzioniDiCalcolo.EnergiaArresto = cm_opz_risStop_en
        Else
            cm.OpzioniDiCalcolo.VelocitaArresto = cm_opz_risStop_vel
            cm.OpzioniDiCalcolo.EnergiaArresto = cm_opz_risStop_en
        End If

        cm.OpzioniDiCalcolo.CalcoloParallelo = True         ' Calcolo in parallelo

        ies.MsgAscoltatore.Messaggio(" - Calcolo traiettorie.", Msg.TipoMessaggio.Info)
        Application.DoEvents()

        Try
            ' On failure the result is cleared and the error goes to the message list, so the
            ' drawing routines skip result drawing and the dialog still shows the closing message.
            cm_cin_rm = cm.CalcolaCadutaMassi()
        Catch ex As Exception
            cm_cin_rm = Nothing
            ies.MsgAscoltatore.Messaggio(ex.Message, Msg.TipoMessaggio.Errore)
        End Try

        ies.MsgAscoltatore.Messaggio("*** ANALISI TERMINATA ***", Msg.TipoMessaggio.Info)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Tells whether terrain iter is assigned to any profile segment. Only segment start vertices
    ''' are checked, so the loop ends at VertNum - 2 and the last vertex's terrain index is not
    ''' counted.
    ''' </summary>
    Public Function TerrenoUsato(ByVal iter As Integer) As Boolean
        ' Controllo che l'indice del terreno sia presente tra quelli del versante
        For i As Integer = 0 To cm_vrs_VertNum - 2
            If iter = cm_vrs_PunTer(i) Then
                Return True                       ' Il terreno e' utilizzato
            End If
        Next i
        Return False
    End Function

End Module

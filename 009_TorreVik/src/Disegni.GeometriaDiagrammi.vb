Imports MideVan

Namespace TorreVik
Partial Module Disegni

    ''' <summary>Resa degli elementi del muro: campiti, in bianco (solo contorni) o con le quote.</summary>
    Public Enum Tipo_Disegno
        ''' <summary>
        ''' Retino fills only when the type is not Bianco, so Standard and TecnicoQuotato both get a
        ''' fill. TecnicoQuotato also makes DisegnaConcio and DisegnaFondazione add dimensions.
        ''' </summary>
        Standard
        Bianco
        TecnicoQuotato
    End Enum

    ''' <summary>Indici dei parametri generali (categoria 0) delle altezze dei testi dei diagrammi.</summary>
    Public Enum ParGloDouble
        ''' <summary>
        ''' These values are the ParDouble indices that the stress diagram passes for its label
        ''' height. StileTesto below uses the literals 18 and 17 for the same two slots, so
        ''' renumbering the members would not change it.
        ''' </summary>
        DisSfondoTestoLarg = 17
        DisSfondoTestoLung = 18
    End Enum

    ''' <summary>Indici dei parametri generali (categoria 0) dei colori dei diagrammi.</summary>
    Public Enum ParGloColore
        ''' <summary>
        ''' Each member has an explicit value, so members can be added or reordered without shifting
        ''' the indices of the others.
        ''' </summary>
        CoreRetCamp = 9
        CoreTratCamp = 10
        CoreRetSollecitMemb = 11
        CoreTratSollecitMemb = 12
    End Enum

    ''' <summary>Punto nullo, valore iniziale dei punti dei diagrammi.</summary>
    Private ReadOnly N_P As G2dPunto = G2dPunto.Zero
    ''' <summary>Angolo piatto: i testi delle ascisse dei diagrammi sono ruotati di PG2 / 2.</summary>
    Private Const PG2 As Double = Math.PI

    ''' <summary>Livelli del disegno della geometria del muro.</summary>
    Public Sub PreparaTuttiILayerDelMinicad(ByVal dcd As CadDisegno)
        ' One layer is created for each element family drawn in this module.
        For Each nome As String In {"Terreno", "Muro", "Conci", "Fondazione", "Dente", "Pali", "Tiranti", "Vincoli", "Carichi", "Ferri", "StabPendio", "Spinte", "Quote"}
            dcd.Livelli.Crea(nome)
        Next
        ' Muro is activated only after the loop, once every layer in the list, Muro included, has
        ' been created.
        dcd.Livelli.Attiva("Muro")
    End Sub

    ''' <summary>Disegna l'immagine al centro del rettangolo ret [mm] conservandone le proporzioni.</summary>
    Public Sub DisegnaImmagineCentrata(ByVal g As Graphics, ByVal img As Image, ByVal ret As RectangleF)
        ' A bitmap made in memory can report 0 dpi (Mono): 96 dpi stands in for it.
        Dim rx As Single = If(img.HorizontalResolution > 0, img.HorizontalResolution, 96.0F)
        ' Each axis falls back to 96 dpi on its own, so an image with only one valid resolution
        ' keeps it.
        Dim ry As Single = If(img.VerticalResolution > 0, img.VerticalResolution, 96.0F)
        ' The pixel count becomes millimetres at 25.4 mm per inch. Example: 960 px at 96 dpi gives
        ' 254 mm.
        Dim wi As Single = CSng(25.4 * img.Width / rx)
        Dim hi As Single = CSng(25.4 * img.Height / ry)
        ' A zero size would give a zero scale and a division by zero below, so the image is
        ' skipped.
        If wi <= 0 OrElse hi <= 0 Then Return
        ' The larger of the two ratios makes the image fit inside ret on both axes. Example: a
        ' 200×100 mm image in a 100×100 mm box gives sc = max(2, 1) = 2, so it is drawn 100×50.
        Dim sc As Single = Math.Max(wi / ret.Width, hi / ret.Height)
        Dim r As New RectangleF(ret.X, ret.Y, wi / sc, hi / sc)
        ' The leftover space is split evenly on each side. In the example above, r.Y moves down by
        ' 0.5 × (100 − 50) = 25.
        r.X += 0.5F * (ret.Width - r.Width)
        r.Y += 0.5F * (ret.Height - r.Height)
        g.DrawImage(img, r)
    End Sub

#Region " Stili "

    ''' <summary>
    ''' Each call adds a new hatch style to dis.Stili and returns its index. The fill colour keeps
    ''' 60% of the given alpha, and Bianco turns the fill off so that only the outline shows.
    ''' </summary>
    Private Function Retino(ByVal dis As ICadDisegno, ByVal colore As Color, ByVal tipo As Tipo_Disegno) As Integer
        Dim sr As CadStileRetino = dis.Stili.AggiungiStileRetino()
        sr.UsaRiempimento = (tipo <> Tipo_Disegno.Bianco)
        sr.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        sr.Riempimento.Colore = Col.MoltiplicaAlpha(colore, 0.6)
        Return sr.Indice
    End Function

    ''' <summary>
    ''' Each call adds a new stroke style 0.01 thick with a solid fill in the given colour. Callers
    ''' pass the returned index straight to the drawing calls.
    ''' </summary>
    Private Function Tratto(ByVal dis As ICadDisegno, ByVal colore As Color) As Integer
        Dim st As CadStileTratto = dis.Stili.AggiungiStileTratto(0.01, True)
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        st.Riempimento.Colore = colore
        st.UsaRiempimento = True
        Return st.Indice
    End Function

    Private Function StileTesto(ByVal dis As ICadDisegno, ByVal rel As Boolean) As Integer
        ' rel picks parameter 18 (DisSfondoTestoLung) and otherwise 17 (DisSfondoTestoLarg). The
        ' value is multiplied by 10 here, while DisegnaSollecitazioni_fnd_tens_Acc passes the same
        ' parameters unscaled.
        Dim st As CadStileTesto = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(If(rel, 18, 17)) * 10, "Arial", True)
        Return st.Indice
    End Function

    Private Sub Etichetta(ByVal dis As ICadDisegno, ByVal p As G2dPunto, ByVal testo As String, ByVal stile As Integer)
        ' The label is aligned right and vertically centred on p, with no rotation and black text.
        dis.AggiungiTesto(p, testo, 0, New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.Centro), "", Color.Black, stile)
    End Sub

#End Region

#Region " Sezione trasversale "

    ''' <summary>Poligono del concio ic (paramento di valle e di monte tra testa e piede).</summary>
    Private Function PoligonoConcio(ByVal ic As Integer) As G2dPoligono
        Dim zs, zi As Double
        ' zs and zi are filled in by co3_estremi_z and are then used as the top and bottom heights
        ' of the block.
        co3_estremi_z(ic, zs, zi)
        ' The sections at the top and at the foot of the block can differ, so the two faces may
        ' taper.
        Dim ss As Integer = ESG1_elev_punSez_sup(ic), si As Integer = ESG1_elev_punSez_inf(ic)
        Dim ds As Double = co3_delta_x_(ic, 0), di As Double = co3_delta_x_(ic, 1)
        ' The vertices run top-left, bottom-left, bottom-right, top-right when se2_ymax is not
        ' below se2_ymin. DisegnaConcio and DisegnaConcio_Pianta depend on this order.
        Return New G2dPoligono(New G2dPunto() {
            New G2dPunto(ds - se2_ymax(ss, 0), zs), New G2dPunto(di - se2_ymax(si, 0), zi),
            New G2dPunto(di - se2_ymin(si, 0), zi), New G2dPunto(ds - se2_ymin(ss, 0), zs)})
    End Function

    ''' <summary>Concio ic del fusto; con le quote (TecnicoQuotato) anche altezza e spessori.</summary>
    Public Sub DisegnaConcio(ByVal dis As ICadDisegno, ByVal ic As Integer, ByVal tipo As Tipo_Disegno, ByVal arm As Boolean, ByVal sel As Boolean, ByVal info As Boolean)
        Dim pol As G2dPoligono = PoligonoConcio(ic)
        ' A selected block gets a red outline, and the fill follows the Tipo_Disegno rule in
        ' Retino.
        dis.AggiungiPoligono(pol, "", Color.Black, Tratto(dis, If(sel, Color.Red, Color.Black)), Retino(dis, Color.LightGray, tipo))
        ' info forces the dimensions even when the drawing type is not TecnicoQuotato.
        If tipo = Tipo_Disegno.TecnicoQuotato OrElse info Then
            Dim st As Integer = StileTesto(dis, True)
            Dim p0 As G2dPunto = pol.Vertice(0), p1 As G2dPunto = pol.Vertice(1)
            ' Vertices 0 and 1 are the top and bottom of the same face, so this dimension gives
            ' the block height, offset 40 to the left.
            dis.AggiungiQuota(p0, p1, p0.Traslato(-40, 0), Cad.TipoQuota.Verticale, New G2d.Allineamento, "", Color.Black, st)
            ' Vertices 1 and 2 share the bottom height zi, so this dimension gives the thickness
            ' at the foot, 15 below it.
            dis.AggiungiQuota(pol.Vertice(1), pol.Vertice(2), pol.Vertice(1).Traslato(0, -15), Cad.TipoQuota.Orizzontale, New G2d.Allineamento, "", Color.Black, st)
        End If
    End Sub

    ''' <summary>Fondazione (spigoli cp2).</summary>
    Public Sub DisegnaFondazione(ByVal dis As ICadDisegno, ByVal tipo As Tipo_Disegno, ByVal arm As Boolean, ByVal sel As Boolean, ByVal info As Boolean, ByVal testo As String)
        Dim pol As New G2dPoligono
        ' The foundation outline uses the six corners in column 0 of cp2 in their stored order.
        For k As Integer = 0 To 5
            pol.Aggiungi(New G2dPunto(cp2_cx(k, 0), cp2_cz(k, 0)))
        Next
        dis.AggiungiPoligono(pol, testo, Color.Black, Tratto(dis, If(sel, Color.Red, Color.Black)), Retino(dis, Color.Silver, tipo))
        If tipo = Tipo_Disegno.TecnicoQuotato OrElse info Then
            Dim st As Integer = StileTesto(dis, True)
            ' Corners 3 and 2 are the ends of the base. AssePalo and PoligonoDente measure from
            ' the same two corners.
            Dim p3 As New G2dPunto(cp2_cx(3, 0), cp2_cz(3, 0)), p2 As New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0))
            dis.AggiungiQuota(p3, p2, p3.Traslato(0, -30), Cad.TipoQuota.Orizzontale, New G2d.Allineamento, "", Color.Black, st)
            ' The vertical dimension from corner 2 to corner 1 is placed 30 to the right of corner
            ' 2.
            dis.AggiungiQuota(p2, New G2dPunto(cp2_cx(1, 0), cp2_cz(1, 0)), p2.Traslato(30, 0), Cad.TipoQuota.Verticale, New G2d.Allineamento, "", Color.Black, st)
        End If
    End Sub

    ''' <summary>
    ''' Terreno: profili di monte e di valle, strati (ind: solo lo strato ind, -1 tutti, -2
    ''' nessuno), falda e zone di riempimento.
    ''' </summary>
    Public Sub DisegnaTerreno(ByVal dis As ICadDisegno, ByVal monte As Boolean, ByVal valle As Boolean, ByVal sel As Boolean, ByVal info As Boolean,
                              ByVal falda As Boolean, ByVal zone As Boolean, ByVal lc As String, ByVal ind As Integer)
        If ind <> -2 Then
            For i As Integer = 0 To TRF1_str_num - 1
                ' With ind 0 or greater, only that stratum is drawn. With -1, ind fails this test
                ' and every stratum is drawn.
                If ind >= 0 AndAlso i <> ind Then Continue For
                For j As Integer = 0 To poldb_str_n(i) - 1
                    ' Missing pieces, and pieces with fewer than three vertices that cannot
                    ' enclose an area, are skipped.
                    If poldb_str(j, i) Is Nothing OrElse poldb_str(j, i).NumVertici < 3 Then Continue For
                    ' The fill colour is read through TRF1_str_punter, so strata that point to the
                    ' same soil entry share a colour. Each piece adds its own stroke and hatch
                    ' styles.
                    dis.AggiungiPoligono(poldb_str(j, i), "", Color.Sienna, Tratto(dis, Color.Sienna), Retino(dis, TRF1_ter_col(TRF1_str_punter(i)), Tipo_Disegno.Standard))
                    If info Then
                        Etichetta(dis, poldb_str(j, i).Baricentro, TRF1_ter_desc(TRF1_str_punter(i)), StileTesto(dis, True))
                    End If
                Next
            Next
        End If
        ' The line colour comes from a global parameter, while the stroke style is made with a
        ' fixed colour.
        If monte AndAlso poldb_prfM IsNot Nothing Then dis.AggiungiPolilinea(poldb_prfM, "", g_dp.ParGlo(0).ParColor(7), Tratto(dis, Color.SaddleBrown))
        If valle AndAlso poldb_prfV IsNot Nothing Then dis.AggiungiPolilinea(poldb_prfV, "", g_dp.ParGlo(0).ParColor(8), Tratto(dis, Color.DarkGreen))
        ' The water table is drawn only when the caller asks for it and TRF1_fld_si is set.
        If falda AndAlso TRF1_fld_si AndAlso poldb_falda IsNot Nothing AndAlso poldb_falda.NumVertici >= 3 Then
            dis.AggiungiPoligono(poldb_falda, "", Color.Blue, Tratto(dis, Color.Blue), Retino(dis, Col.MoltiplicaAlpha(Color.LightBlue, 0.5), Tipo_Disegno.Standard))
        End If
        If zone Then
            For i As Integer = 0 To poldb_zona1_n - 1
                ' Fill zones get only a stroke style, with no hatch index, so they are outlined
                ' but not filled.
                dis.AggiungiPoligono(poldb_zona1(i), "", Color.Olive, Tratto(dis, Color.Olive))
            Next
            For i As Integer = 0 To poldb_zona2_n - 1
                dis.AggiungiPoligono(poldb_zona2(i), "", Color.Olive, Tratto(dis, Color.Olive))
            Next
        End If
    End Sub

    ''' <summary>Testa del palo i sulla base della fondazione e suo asse.</summary>
    Private Sub AssePalo(ByVal i As Integer, ByRef p0 As G2dPunto, ByRef p1 As G2dPunto)
        Dim pf0 As New G2dPunto(cp2_cx(3, 0), cp2_cz(3, 0)), pf1 As New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0))
        ' The pile head lies ESG1_pali_dst_F to the right of corner 3 along x.
        Dim xp As Double = pf0.x + ESG1_pali_dst_F(i)
        ' t places the head along the base, so a sloped base still puts it on the base line. A
        ' vertical base gives t = 0 and avoids a division by zero. Example: corners (0,-100) and
        ' (200,-120) with distance 50 give t = 0.25 and y = -105.
        Dim t As Double = If(pf1.x <> pf0.x, (xp - pf0.x) / (pf1.x - pf0.x), 0)
        p0 = New G2dPunto(xp, pf0.y + (pf1.y - pf0.y) * t)
        ' The axis starts straight down for the pile length and is then rotated by the
        ' inclination, converted from degrees to radians.
        Dim v As New G2dVettore(0, -ESG1_pali_lung(i))
        v.Ruota(-ESG1_pali_incl(i) * Math.PI / 180)
        p1 = p0.Traslato(v)
    End Sub

    Private Function DiametroPalo(ByVal i As Integer) As Double
        ' Micropiles take their diameter from ESG1_pali_micro_dB and the other pile types from
        ' ESG1_pali_cls_diam. The section, plan and elevation views all use this value.
        Return If(ESG1_pali_tipo(i) = Tipo_Palo.micropalo, ESG1_pali_micro_dB(i), ESG1_pali_cls_diam(i))
    End Function

    Public Sub DisegnaPalo(ByVal dis As ICadDisegno, ByVal i As Integer, ByVal info As Boolean, ByVal lc As String)
        Dim p0, p1 As G2dPunto
        AssePalo(i, p0, p1)
        Dim v As New G2dVettore(p0, p1)
        ' The axis is made unit length, so the normal below measures exactly half the diameter.
        v.Versore()
        Dim n As G2dVettore = v.Ruotato90a() * (DiametroPalo(i) / 2)
        ' The pile outline is its axis offset by half the diameter on both sides.
        Dim pol As New G2dPoligono(New G2dPunto() {p0.Traslato(n), p1.Traslato(n), p1.Traslato(-n), p0.Traslato(-n)})
        dis.AggiungiPoligono(pol, "", Color.Black, Tratto(dis, Color.Black), Retino(dis, Color.Gray, Tipo_Disegno.Standard))
        ' The label sits at the pile tip and numbers the piles from 1.
        If info Then Etichetta(dis, p1, lin_txt_("Palo ", "Pile ", lc) & (i + 1).ToString, StileTesto(dis, True))
    End Sub

    ''' <summary>Dente sotto la base della fondazione, a ESG1_dent_dist dallo spigolo di valle (o di monte).</summary>
    Private Function PoligonoDente() As G2dPoligono
        ' x0 is the left edge of the key. When it sits on the upstream side, it is measured back
        ' from corner 2 so that its right edge is ESG1_dent_dist from that corner. Example: corner
        ' 2 at 300, distance 20, width 40 gives x0 = 240.
        Dim x0 As Double = If(ESG1_dent_fmonte, cp2_cx(2, 0) - ESG1_dent_dist - ESG1_dent_bas, cp2_cx(3, 0) + ESG1_dent_dist)
        ' The key hangs from the lower of the two base corners, so on a sloped base it starts at
        ' the deepest point.
        Dim y0 As Double = Math.Min(cp2_cz(2, 0), cp2_cz(3, 0))
        ' Vertex order is top-left, top-right, bottom-right, bottom-left. DisegnaDente_Pianta and
        ' DisegnaDente_Prospetto read vertices 0, 1 and 2.
        Return New G2dPoligono(New G2dPunto() {New G2dPunto(x0, y0), New G2dPunto(x0 + ESG1_dent_bas, y0),
                                               New G2dPunto(x0 + ESG1_dent_bas, y0 - ESG1_dent_alt), New G2dPunto(x0, y0 - ESG1_dent_alt)})
    End Function

    Public Sub DisegnaDente(ByVal dis As ICadDisegno, ByVal info As Boolean, ByVal arm As Boolean, ByVal lc As String)
        Dim pol As G2dPoligono = PoligonoDente()
        dis.AggiungiPoligono(pol, "", Color.Black, Tratto(dis, Color.Black), Retino(dis, Color.Silver, Tipo_Disegno.Standard))
        ' Vertex 3 is the bottom-left corner of the key.
        If info Then Etichetta(dis, pol.Vertice(3), lin_txt_("Dente", "Key", lc), StileTesto(dis, True))
    End Sub

    ''' <summary>Tirante i: tratto libero e bulbo dalla testa sul paramento di valle.</summary>
    Public Sub DisegnaTirante(ByVal dis As ICadDisegno, ByVal i As Integer, ByVal info As Boolean, ByVal lc As String)
        ' The tieback head lies on the downstream face at the anchor height, with its x taken from
        ' that face.
        Dim p0 As New G2dPunto(Module1.CalcolaXprfV(ESG1_tirt_z(i)), ESG1_tirt_z(i))
        Dim v As G2dVettore = G2dVettore.VersoreIx
        ' The direction starts along +x and is rotated by the inclination in radians.
        v.Ruota(-ESG1_tirt_incl(i) * Math.PI / 180)
        ' p1 ends the free length and p2 ends the bonded length, both measured along the same unit
        ' direction.
        Dim p1 As G2dPunto = p0.Traslato(v * ESG1_tirt_Llib(i))
        Dim p2 As G2dPunto = p1.Traslato(v * ESG1_tirt_Lsig(i))
        dis.AggiungiSegmento(p0, p1, "", Color.DarkBlue, Tratto(dis, Color.DarkBlue))
        ' The bond zone is drawn as a band 16 wide, 8 on each side of the axis.
        dis.AggiungiPoligono(New G2dPoligono(New G2dPunto() {p1.Traslato(v.Ruotato90a() * 8), p2.Traslato(v.Ruotato90a() * 8), p2.Traslato(-v.Ruotato90a() * 8), p1.Traslato(-v.Ruotato90a() * 8)}),
                             "", Color.DarkBlue, Tratto(dis, Color.DarkBlue), Retino(dis, Color.SteelBlue, Tipo_Disegno.Standard))
        If info Then Etichetta(dis, p0, lin_txt_("Tirante ", "Tieback ", lc) & (i + 1).ToString, StileTesto(dis, True))
    End Sub

    ''' <summary>Vincolo esterno i sul paramento di valle alla sua quota.</summary>
    Public Sub DisegnaVincolo(ByVal dis As ICadDisegno, ByVal i As Integer, ByVal info As Boolean, ByVal lc As String)
        Dim p As New G2dPunto(Module1.CalcolaXprfV(VINC1_quota(i)), VINC1_quota(i))
        ' A triangle with its tip at the restraint point opens 20 to the left and 24 high.
        dis.AggiungiPoligono(New G2dPoligono(New G2dPunto() {p, p.Traslato(-20, 12), p.Traslato(-20, -12)}), "", Color.Red, Tratto(dis, Color.Red))
        If info Then Etichetta(dis, p.Traslato(-25, 0), lin_txt_("Vincolo ", "Restraint ", lc) & (i + 1).ToString, StileTesto(dis, True))
    End Sub

    ''' <summary>Carichi: distribuiti e concentrati sul terreno, in testa al muro e puntuali sulla struttura.</summary>
    Public Sub DisegnaCarichi(ByVal dis As ICadDisegno, ByVal info As Boolean, ByVal lc As String)
        Dim st As Integer = StileTesto(dis, True)
        ' Load arrows and strips scale with a global parameter. A zero or negative value falls
        ' back to 1.
        Dim sc As Double = g_dp.ParGlo(0).ParDouble(16)
        If sc <= 0 Then sc = 1
        If CAR1_Tnas_si Then
            For k As Integer = 0 To CAR1_Tnas_num - 1
                Dim y0 As Double = QuotaProfiloMonte(CAR1_Tnas_xi(k)), y1 As Double = QuotaProfiloMonte(CAR1_Tnas_xf(k))
                ' A rectangular load uses the start intensity at both ends, so h1 equals h0.
                Dim q1 As Double = If(CAR1_Tnas_rett(k), CAR1_Tnas_int0(k), CAR1_Tnas_int1(k))
                ' Heights are relative to the start intensity. Example: intensities 10 and 5 with
                ' sc 1 give h0 20 and h1 10. A zero start intensity makes the ratio 1, avoiding a
                ' division by zero.
                Dim h0 As Double = 20 * sc, h1 As Double = 20 * sc * If(CAR1_Tnas_int0(k) <> 0, q1 / CAR1_Tnas_int0(k), 1)
                Dim pol As New G2dPoligono(New G2dPunto() {New G2dPunto(CAR1_Tnas_xi(k), y0), New G2dPunto(CAR1_Tnas_xf(k), y1),
                                                          New G2dPunto(CAR1_Tnas_xf(k), y1 + h1), New G2dPunto(CAR1_Tnas_xi(k), y0 + h0)})
                dis.AggiungiPoligono(pol, "", Color.OrangeRed, Tratto(dis, Color.Red), Retino(dis, Color.OrangeRed, Tipo_Disegno.Standard))
                If info Then Etichetta(dis, New G2dPunto(CAR1_Tnas_xi(k), y0 + h0 + 5), CAR1_Tnas_desc(k), st)
            Next
        End If
        If CAR1_Tpun_si Then
            For k As Integer = 0 To CAR1_Tpun_num - 1
                ' With height type 0, the point load sits on the upstream ground profile. Any
                ' other type uses the stored Z.
                Dim y As Double = If(CAR1_Tpun_z_tipo(k) = 0, QuotaProfiloMonte(CAR1_Tpun_X(k)), CAR1_Tpun_Z(k))
                ' Each point load is an arrow 30 × sc long pointing down, and its description is
                ' shown only with info.
                dis.AggiungiVettore(New G2dPunto(CAR1_Tpun_X(k), y), New G2dVettore(0, -30 * sc), False, If(info, CAR1_Tpun_desc(k), ""), New G2d.Allineamento, "", Color.Red, st)
            Next
        End If
        If CAR1_Tst_si AndAlso poldb_prfV_muro IsNot Nothing AndAlso poldb_prfM_muro IsNot Nothing Then
            ' The wall-head load acts midway between the first vertices of the downstream and
            ' upstream wall profiles.
            Dim pc As G2dPunto = G2d.PuntoMedio(poldb_prfV_muro.Vertice(0), poldb_prfM_muro.Vertice(0), 0.5)
            dis.AggiungiVettore(pc, New G2dVettore(0, -30 * sc), False, If(info, CAR1_Tst_desc, ""), New G2d.Allineamento, "", Color.Red, st)
        End If
        If CAR1_Spun_si Then
            For k As Integer = 0 To CAR1_Spun_num - 1
                Dim p As G2dPunto = Module1.CalcolaPuntoCaricoPuntualeStruttura(k)
                dis.AggiungiVettore(p, New G2dVettore(0, -30 * sc), False, If(info, CAR1_Spun_desc(k), ""), New G2d.Allineamento, "", Color.Red, st)
            Next
        End If
    End Sub

    Private Function QuotaProfiloMonte(ByVal x As Double) As Double
        ' With no profile, the height is 0.
        If poldb_prfM Is Nothing OrElse poldb_prfM.NumVertici = 0 Then Return 0
        For i As Integer = 0 To poldb_prfM.NumVertici - 2
            Dim a As G2dPunto = poldb_prfM.Vertice(i), b As G2dPunto = poldb_prfM.Vertice(i + 1)
            ' The first segment whose x-range contains x gives a linear interpolation. Vertical
            ' segments are skipped to avoid dividing by zero. Example: from (0,10) to (100,30), x
            ' 25 gives 15.
            If x >= Math.Min(a.x, b.x) AndAlso x <= Math.Max(a.x, b.x) AndAlso b.x <> a.x Then Return a.y + (b.y - a.y) * (x - a.x) / (b.x - a.x)
        Next
        ' An x outside every segment takes the height of the last vertex.
        Return poldb_prfM.Vertice(poldb_prfM.NumVertici - 1).y
    End Function

    ''' <summary>
    ''' Ferri delle forme fe1: del fusto (fusto), della fondazione (fond); punf evidenzia il ferro
    ''' di indice punf (-1 nessuno); senzaDente esclude i ferri del dente.
    ''' </summary>
    Public Sub DisegnaFerri(ByVal dis As ICadDisegno, ByVal fusto As Boolean, ByVal fond As Boolean, ByVal esplosi As Boolean, ByVal gruppo As Integer,
                            ByVal etichette As Boolean, ByVal punf As Integer, ByVal senzaDente As Boolean)
        Dim st As Integer = StileTesto(dis, True)
        For f As Integer = 0 To fe1_nrofor - 1
            ' A shape whose type text contains "ferrifond" counts as a foundation bar. Every other
            ' shape, including one with no type, counts as a stem bar.
            Dim ff As Boolean = fe1_tipfer(f) IsNot Nothing AndAlso fe1_tipfer(f).Contains("ferrifond")
            If (ff AndAlso Not fond) OrElse (Not ff AndAlso Not fusto) Then Continue For
            ' Shapes whose type contains "dente" are dropped only when senzaDente is set, whatever
            ' their group.
            If senzaDente AndAlso fe1_tipfer(f) IsNot Nothing AndAlso fe1_tipfer(f).Contains("dente") Then Continue For
            Dim pl As New G2dPolilinea
            For v As Integer = 0 To fe1_nrover(f) - 1
                pl.Aggiungi(New G2dPunto(fe1_Xfor(f, v), fe1_Zfor(f, v)))
            Next
            ' The bar whose index equals punf gets the highlight colour. With -1, no index
            ' matches.
            Dim colf As Color = If(f = punf, g_dp.ParGlo(0).ParColor(6), g_dp.ParGlo(0).ParColor(5))
            dis.AggiungiPolilinea(pl, "", colf, Tratto(dis, colf))
            ' Labels sit at the first vertex, and empty bars are skipped so that Vertice(0) is
            ' never read on them.
            If etichette AndAlso pl.NumVertici > 0 Then Etichetta(dis, pl.Vertice(0), fe1_etiche(f), st)
        Next
    End Sub

#End Region

#Region " Pianta e prospetto "

    ''' <summary>Rettangolo in pianta tra le ascisse x0, x1 e le ordinate y0, y1.</summary>
    Private Sub Rettangolo(ByVal dis As ICadDisegno, ByVal x0 As Double, ByVal x1 As Double, ByVal y0 As Double, ByVal y1 As Double, ByVal colore As Color, ByVal tipo As Tipo_Disegno)
        ' Plan and elevation views use this helper with x across the section and y along the
        ' module width or the height.
        dis.AggiungiPoligono(New G2dPoligono(New G2dPunto() {New G2dPunto(x0, y0), New G2dPunto(x1, y0), New G2dPunto(x1, y1), New G2dPunto(x0, y1)}),
                             "", Color.Black, Tratto(dis, Color.Black), Retino(dis, colore, tipo))
    End Sub

    Public Sub DisegnaFondazione_Pianta(ByVal dis As ICadDisegno, ByVal tipo As Tipo_Disegno, ByVal x0 As Double, ByVal y0 As Double)
        ' The foundation plan runs between base corners 3 and 2, over one module width
        ' ESG1_intmod_val.
        Rettangolo(dis, cp2_cx(3, 0) + x0, cp2_cx(2, 0) + x0, y0, y0 + ESG1_intmod_val, Color.Silver, tipo)
    End Sub

    Public Sub DisegnaConcio_Pianta(ByVal dis As ICadDisegno, ByVal ic As Integer, ByVal tipo As Tipo_Disegno, ByVal x0 As Double, ByVal y0 As Double, ByVal sel As Boolean)
        Dim pol As G2dPoligono = PoligonoConcio(ic)
        ' This takes the outermost x on each face from the vertex order of PoligonoConcio, so a
        ' tapered block shows its widest extent.
        Dim a As Double = Math.Min(pol.Vertice(0).x, pol.Vertice(1).x), b As Double = Math.Max(pol.Vertice(2).x, pol.Vertice(3).x)
        Rettangolo(dis, a + x0, b + x0, y0, y0 + ESG1_intmod_val, Color.LightGray, tipo)
    End Sub

    Public Sub DisegnaTirante_Pianta(ByVal dis As ICadDisegno, ByVal i As Integer, ByVal x0 As Double, ByVal y0 As Double)
        Dim xa As Double = Module1.CalcolaXprfV(ESG1_tirt_z(i)) + x0
        ' Only the horizontal projection of the total tieback length shows in plan.
        Dim l As Double = (ESG1_tirt_Llib(i) + ESG1_tirt_Lsig(i)) * Math.Cos(ESG1_tirt_incl(i) * Math.PI / 180)
        ' The spacing is at least 1, so a zero or negative spacing cannot make the loop below run
        ' forever.
        Dim passo As Double = Math.Max(ESG1_tirt_dst_T(i), 1)
        ' The first row starts half a spacing in, or at mid-module if the spacing is wider than
        ' the module. Example: module 300 and spacing 100 give rows at 50, 150 and 250, while
        ' spacing 500 gives one row at 150.
        Dim y As Double = y0 + 0.5 * Math.Min(passo, ESG1_intmod_val)
        Do While y <= y0 + ESG1_intmod_val
            dis.AggiungiSegmento(New G2dPunto(xa, y), New G2dPunto(xa + l, y), "", Color.DarkBlue, Tratto(dis, Color.DarkBlue))
            y += passo
        Loop
    End Sub

    Public Sub DisegnaPalo_Pianta(ByVal dis As ICadDisegno, ByVal i As Integer, ByVal x0 As Double, ByVal y0 As Double)
        Dim p0, p1 As G2dPunto
        AssePalo(i, p0, p1)
        ' Piles follow the same spacing rule as tiebacks, using the pile spacing.
        Dim passo As Double = Math.Max(ESG1_pali_dst_P(i), 1)
        Dim y As Double = y0 + 0.5 * Math.Min(passo, ESG1_intmod_val)
        Do While y <= y0 + ESG1_intmod_val
            ' Each pile in plan is a filled circle at the x of its head.
            dis.AggiungiCerchio(New G2dPunto(p0.x + x0, y), DiametroPalo(i) / 2, "", Color.Black, Tratto(dis, Color.Black), Retino(dis, Color.Gray, Tipo_Disegno.Standard))
            y += passo
        Loop
    End Sub

    Public Sub DisegnaDente_Pianta(ByVal dis As ICadDisegno, ByVal x0 As Double, ByVal y0 As Double)
        Dim pol As G2dPoligono = PoligonoDente()
        ' Vertices 0 and 1 give the key width in section, drawn across the module in plan.
        Rettangolo(dis, pol.Vertice(0).x + x0, pol.Vertice(1).x + x0, y0, y0 + ESG1_intmod_val, Color.Silver, Tipo_Disegno.Standard)
    End Sub

    ''' <summary>Prospetto (vista da valle): le quote restano, la larghezza del modulo va lungo x da x0.</summary>
    Public Sub DisegnaConcio_Prospetto(ByVal dis As ICadDisegno, ByVal ic As Integer, ByVal tipo As Tipo_Disegno, ByVal x0 As Double, ByVal y0 As Double)
        Dim zs, zi As Double
        co3_estremi_z(ic, zs, zi)
        ' In elevation, each block spans the module width and its own height range from zi to zs.
        Rettangolo(dis, x0, x0 + ESG1_intmod_val, zi + y0, zs + y0, Color.LightGray, tipo)
    End Sub

    Public Sub DisegnaFondazione_Prospetto(ByVal dis As ICadDisegno, ByVal tipo As Tipo_Disegno, ByVal x0 As Double, ByVal y0 As Double)
        ' The foundation elevation runs from its lower base corner up to the height of corner 0.
        Rettangolo(dis, x0, x0 + ESG1_intmod_val, Math.Min(cp2_cz(3, 0), cp2_cz(2, 0)) + y0, cp2_cz(0, 0) + y0, Color.Silver, tipo)
    End Sub

    Public Sub DisegnaTirante_Prospetto(ByVal dis As ICadDisegno, ByVal i As Integer, ByVal x0 As Double)
        Dim passo As Double = Math.Max(ESG1_tirt_dst_T(i), 1)
        ' Tiebacks in elevation use the same half-spacing start and minimum spacing of 1 as in
        ' plan.
        Dim x As Double = x0 + 0.5 * Math.Min(passo, ESG1_intmod_val)
        Do While x <= x0 + ESG1_intmod_val
            dis.AggiungiCerchio(New G2dPunto(x, ESG1_tirt_z(i)), 10, "", Color.DarkBlue, Tratto(dis, Color.DarkBlue))
            x += passo
        Loop
    End Sub

    Public Sub DisegnaPalo_Prospetto(ByVal dis As ICadDisegno, ByVal i As Integer, ByVal x0 As Double)
        Dim p0, p1 As G2dPunto
        AssePalo(i, p0, p1)
        Dim passo As Double = Math.Max(ESG1_pali_dst_P(i), 1)
        Dim x As Double = x0 + 0.5 * Math.Min(passo, ESG1_intmod_val)
        Do While x <= x0 + ESG1_intmod_val
            ' Each pile runs from its tip height p1.y up to its head height p0.y, one diameter
            ' wide.
            Rettangolo(dis, x - DiametroPalo(i) / 2, x + DiametroPalo(i) / 2, p1.y, p0.y, Color.Gray, Tipo_Disegno.Standard)
            x += passo
        Loop
    End Sub

    Public Sub DisegnaDente_Prospetto(ByVal dis As ICadDisegno, ByVal x0 As Double)
        Dim pol As G2dPoligono = PoligonoDente()
        ' Vertex 2 is the bottom of the key and vertex 0 its top.
        Rettangolo(dis, x0, x0 + ESG1_intmod_val, pol.Vertice(2).y, pol.Vertice(0).y, Color.Silver, Tipo_Disegno.Standard)
    End Sub

    ''' <summary>Sezione psez del fusto con area, inerzia e baricentro.</summary>
    Public Sub dis_prop_sezione(ByVal psez As Integer, ByVal dis As ICadDisegno, ByVal quote As Boolean, ByVal proprieta As Boolean)
        Dim pol As New G2dPoligono
        For v As Integer = 0 To se2_nver(psez, 0) - 1
            ' Section z becomes drawing x and section y is negated, so larger y values are drawn
            ' lower.
            pol.Aggiungi(New G2dPunto(se2_zver(psez, 0, v), -se2_yver(psez, 0, v)))
        Next
        ' Fewer than three vertices cannot form a section, so nothing is drawn, not even the
        ' dimensions or the label.
        If pol.NumVertici < 3 Then Return
        dis.AggiungiPoligono(pol, "", Color.Black, Tratto(dis, Color.Black), Retino(dis, g_dp.ParGlo(0).ParColor(0), Tipo_Disegno.Standard))
        Dim st As Integer = StileTesto(dis, True)
        If quote Then
            ' The width dimension runs along the top edge from se2_zmin to se2_zmax and is placed
            ' 20 below it.
            dis.AggiungiQuota(New G2dPunto(se2_zmin(psez, 0), -se2_ymax(psez, 0)), New G2dPunto(se2_zmax(psez, 0), -se2_ymax(psez, 0)),
                              New G2dPunto(se2_zmin(psez, 0), -se2_ymax(psez, 0) - 20), Cad.TipoQuota.Orizzontale, New G2d.Allineamento, "", Color.Black, st)
        End If
        If proprieta Then
            ' Area and inertia are shown with no decimals and the centroid with one.
            Etichetta(dis, New G2dPunto(se2_zmax(psez, 0) + 20, -se2_ymin(psez, 0)),
                      String.Format("A = {0:N0} cm2 ; J = {1:N0} cm4 ; yG = {2:N1} cm", se2_Acls(psez, 0), se2_jzgcls(psez, 0), se2_ybar(psez, 0)), st)
        End If
    End Sub

#End Region

#Region " Diagrammi "

    ''' <summary>Diagramma lungo il fusto dei valori v (alle quote z) con la linea di zero in Xp - opz_larg_grafici.</summary>
    Private Sub DiagrammaFusto(ByVal dis As ICadDisegno, ByVal z() As Double, ByVal v() As Double, ByVal Xp As Double, ByVal titolo As String,
                               ByVal colRiemp As Color, ByVal colBordo As Color, ByVal rel As Boolean)
        If z.Length < 2 Then Return
        ' Both limits start at 0, so the range always includes zero and the zero line stays inside
        ' the strip.
        Dim vmax As Double = 0, vmin As Double = 0
        For Each x As Double In v
            vmax = Math.Max(vmax, x) : vmin = Math.Min(vmin, x)
        Next
        ' The full range is stretched to opz_larg_grafici. A flat diagram of all zeros keeps the
        ' scale at 1.
        Dim mol As Double = If(vmax - vmin > 0, opz_larg_grafici / (vmax - vmin), 1)
        ' x0 is where the value 0 lands: vmin maps to Xp − opz_larg_grafici and vmax to Xp.
        ' Example: vmin -20, vmax 80, width 50 give mol 0.5 and x0 = Xp − 40.
        Dim x0 As Double = Xp - opz_larg_grafici - vmin * mol
        Dim st As Integer = StileTesto(dis, rel)
        Dim pol As New G2dPoligono
        pol.Aggiungi(New G2dPunto(x0, z(0)))
        ' v is indexed with the length of z, so each caller must pass arrays of equal length.
        For i As Integer = 0 To z.Length - 1
            Dim p As New G2dPunto(x0 + v(i) * mol, z(i))
            pol.Aggiungi(p)
            ' Every fifth point and the last one get a value label, to limit clutter on dense
            ' diagrams.
            If i Mod 5 = 0 OrElse i = z.Length - 1 Then Etichetta(dis, p.Traslato(5, 0), Math.Round(v(i), 2).ToString, st)
        Next
        ' The outline starts and ends on the zero line, so the fill closes against it.
        pol.Aggiungi(New G2dPunto(x0, z(z.Length - 1)))
        dis.AggiungiPoligono(pol, "", colBordo, Tratto(dis, colBordo), Retino(dis, colRiemp, Tipo_Disegno.Standard))
        dis.AggiungiSegmento(New G2dPunto(x0, z(0)), New G2dPunto(x0, z(z.Length - 1)), "", Color.Black, Tratto(dis, Color.Black))
        ' The title box is anchored 10 above the first height, at the left edge of the strip, and
        ' is as wide as the strip.
        dis.AggiungiCasellaTesto(New G2dPunto(Xp - opz_larg_grafici, z(0) + 10), opz_larg_grafici, 30, titolo, 0,
                                 New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Centro), Cad.MCAdattamento.DentroSxAltoBasso, G2d.MarginiRett.Uguali(2), "", Color.Black, st)
    End Sub

    ''' <summary>Pressioni orizzontali del terreno sul fusto nel caso ccas.</summary>
    Public Sub DisegnaSollecitazioni_elv_Pre(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal Xp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)
        ' With a count of zero or less, n is 0 and the arrays are empty, so DiagrammaFusto returns
        ' at once.
        Dim n As Integer = Math.Max(RIS_num_elv, 0)
        Dim z(n - 1) As Double, v(n - 1) As Double
        For i As Integer = 0 To n - 1
            Dim s, t As Double
            ' LeggiPressioniTerrenoDaQuota fills s and t for this height. Only s is plotted.
            LeggiPressioniTerrenoDaQuota(RIS_quo_elv(i), ccas, s, t)
            z(i) = RIS_quo_elv(i) : v(i) = s
        Next
        DiagrammaFusto(dis, z, v, Xp, lin_txt_("- Pressioni -", "- Pressures -", lc) & vbCrLf & "[daN/cm2]", g_dp.ParGlo(0).ParColor(19), g_dp.ParGlo(0).ParColor(20), rel)
    End Sub

    ''' <summary>Spinta orizzontale cumulata lungo il contorno di monte nel caso ccas.</summary>
    Public Sub DisegnaSollecitazioni_elv_For(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal Xp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)
        ' The thrust curve uses its own height list ris_Z, not the stem levels.
        Dim n As Integer = Math.Max(ris_Z_num, 0)
        Dim z(n - 1) As Double, v(n - 1) As Double
        For i As Integer = 0 To n - 1
            z(i) = ris_Z(i) : v(i) = ris_FT_H(i, ccas)
        Next
        DiagrammaFusto(dis, z, v, Xp, lin_txt_("- Spinta -", "- Thrust -", lc) & vbCrLf & "[daN]", g_dp.ParGlo(0).ParColor(17), g_dp.ParGlo(0).ParColor(18), rel)
    End Sub

    ''' <summary>Sforzo normale nel fusto nel caso ccas.</summary>
    Public Sub DisegnaSollecitazioni_elv_Nor(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal Xp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)
        ' The axial force diagram uses one point fewer than there are stem levels.
        Dim n As Integer = Math.Max(RIS_num_elv - 1, 0)
        Dim z(n - 1) As Double, v(n - 1) As Double
        For i As Integer = 0 To n - 1
            z(i) = RIS_quo_elv(i) : v(i) = RIS_sol_elv_Nor(i, ccas)
        Next
        DiagrammaFusto(dis, z, v, Xp, lin_txt_("- Sforzo normale -", "- Axial force -", lc) & vbCrLf & "[daN]", g_dp.ParGlo(0).ParColor(15), g_dp.ParGlo(0).ParColor(16), rel)
    End Sub

    ''' <summary>
    ''' Stabilità globale del caso ic: centri della maglia, superficie critica con le sue strisce
    ''' e fattore di sicurezza.
    ''' </summary>
    Public Sub DisegnaStabilitaPendio(ByVal dis As ICadDisegno, ByVal ic As Integer, ByVal ep As GeoStabilitaPendioStrisce, ByVal sp As GeoStabilitaPendioStrisce.DatiAnalisi,
                                      ByVal tutte As Boolean, ByVal raggi As Boolean, ByVal critica As Boolean, ByVal info As Boolean,
                                      ByVal mcp As Geo.MCalPendioEquLimite, ByVal lc As String)
        Dim st As Integer = StileTesto(dis, True)
        ' The trial centres are drawn as radius-5 circles even when critica is off.
        For k As Integer = 0 To STB1_Ctr_num - 1
            dis.AggiungiCerchio(New G2dPunto(STB1_Ctr_x(k), STB1_Ctr_z(k)), 5, "", Color.Red, Tratto(dis, Color.Red))
        Next
        If Not critica OrElse sp Is Nothing Then Return
        Dim i As Integer = sp.SuperficieCritica(mcp)
        ' A negative index means there is no critical surface to draw.
        If i < 0 Then Return
        Dim s As GeoStabilitaPendioStrisce.DatiSuperficie = sp.DatiPendio.Superficie(i)
        Dim n As Integer = sp.DatiPendio.SuperficieNumeroStrisce(i)
        Dim pl As New G2dPolilinea
        ' The slip line passes through the lower start point of each slice. Each slice also gets a
        ' tick one tenth of the radius tall.
        For j As Integer = 0 To n - 1
            Dim p0 As G2dPunto = sp.DatiPendio.SuperficiePuntoInf0(i, j)
            pl.Aggiungi(p0)
            dis.AggiungiSegmento(p0, New G2dPunto(p0.x, p0.y + 0.1 * s.Raggio), "", Color.Gray, Tratto(dis, Color.Gray))
        Next
        ' The end point of the last slice closes the slip line.
        pl.Aggiungi(sp.DatiPendio.SuperficiePuntoInf1(i, n - 1))
        dis.AggiungiPolilinea(pl, "", Color.Red, Tratto(dis, Color.Red))
        ' Two radii join the centre to the ends of the slip line.
        dis.AggiungiSegmento(s.Centro, pl.Vertice(0), "", Color.Red, Tratto(dis, Color.Red))
        dis.AggiungiSegmento(s.Centro, pl.Vertice(pl.NumVertici - 1), "", Color.Red, Tratto(dis, Color.Red))
        ' The safety factor is shown with three decimals.
        Etichetta(dis, s.Centro.Traslato(-10, 10), lin_txt_("FS = ", "SF = ", lc) & Math.Round(sp.DatiSuperficie(i).ForzeIncognite(mcp).FattoreDiSicurezza, 3).ToString, st)
    End Sub

    ''' <summary>Spinta sul tratto di muro del calcolo sp: risultante applicata sul paramento di monte.</summary>
    Public Sub DisegnaSpintaMonte(ByVal dis As ICadDisegno, ByVal sp As GeoMuroSpintaCuneo.DatiSpinta, ByVal ka As Boolean, ByVal info As Boolean, ByVal rel As Boolean)
        If sp Is Nothing Then Return
        Dim v As G2dVettore = sp.ForzaRisultante(SpinTer.SegmentiMensole(), 0.01)
        ' A zero resultant, or no upstream wall profile, leaves nothing to draw.
        If v.Modulo <= 0 OrElse poldb_prfM_muro Is Nothing Then Return
        Dim zc As Double = sp.Profili.ProfiloMuro.Vertice(sp.Profili.ProfiloMuro.NumVertici - 1).y
        ' The application height lies one third of the way from zc towards the top of the upstream
        ' wall profile. Example: zc 0 and top 600 give 200.
        Dim p As New G2dPunto(0, 2.0 / 3.0 * zc + 1.0 / 3.0 * poldb_prfM_muro.Vertice(0).y)
        p.x = poldb_prfM_muro.Vertice(0).x
        ' The arrow is at least 50 long, however narrow the diagram strip is.
        Dim l As Double = Math.Max(opz_larg_grafici, 50)
        Dim vv As G2dVettore = -v
        vv.Versore()
        ' The arrow starts l back from p along the reversed unit resultant, so its tip reaches p.
        ' It is labelled with the resultant's magnitude in daN.
        dis.AggiungiVettore(p.Traslato(-vv * l), vv * l, False, String.Format("{0:N0} daN", v.Modulo), New G2d.Allineamento, "", Color.Red, StileTesto(dis, rel))
    End Sub

#End Region

End Module
End Namespace

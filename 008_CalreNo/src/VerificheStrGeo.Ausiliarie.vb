Imports MideVan

Partial Module VerificheStrGeo

#Region "Perimetro critico di punzonamento"
    ' Punto a distanza u lungo la direzione iniziale del quadrante ruot e v lungo quella che la
    ' segue in senso antiorario (ruot 0: +x e +y, 1: +y e -x, 2: -x e -y, 3: -y e +x), dallo
    ' spigolo (xa, ya) del pilastro.
    Private Function PuntoQuadrante(ByVal ruot As Integer, ByVal xa As Double, ByVal ya As Double, ByVal u As Double, ByVal v As Double) As G2dPunto
        Select Case ruot
            Case 0 : Return New G2dPunto(xa + u, ya + v)
            Case 1 : Return New G2dPunto(xa - v, ya + u)
            Case 2 : Return New G2dPunto(xa - u, ya - v)
            Case Else : Return New G2dPunto(xa + v, ya - u)
        End Select
    End Function

    ' Distanze dallo spigolo (xa, ya) dei bordi del plinto per lo spigolo (xb, yb): du lungo la
    ' direzione iniziale del quadrante, dv lungo quella che la segue.
    Private Sub DistanzeQuadrante(ByVal ruot As Integer, ByVal xa As Double, ByVal ya As Double, ByVal xb As Double, ByVal yb As Double, _
                                  ByRef du As Double, ByRef dv As Double)
        Select Case ruot
            Case 0 : du = xb - xa : dv = yb - ya
            Case 1 : du = yb - ya : dv = xa - xb
            Case 2 : du = xa - xb : dv = ya - yb
            Case Else : du = ya - yb : dv = xb - xa
        End Select
    End Sub

    ''' <summary>
    ''' Caso 1, arco intero: estremi pt1 (sulla direzione iniziale del quadrante) e pt2 del quarto
    ''' di cerchio di raggio l attorno allo spigolo del pilastro.
    ''' </summary>
    Public Sub CalcoloAreaCriticaPunz_QuaRett_cir1(ByVal ruot As Integer, ByVal xa As Double, ByVal ya As Double, ByVal xb As Double, ByVal yb As Double, _
                                                   ByVal l As Double, ByRef pt1 As G2dPunto, ByRef pt2 As G2dPunto)
        pt1 = PuntoQuadrante(ruot, xa, ya, l, 0)
        pt2 = PuntoQuadrante(ruot, xa, ya, 0, l)
    End Sub

    ''' <summary>
    ''' Caso 2, arco tagliato dal solo secondo bordo: pt1 inizio dell'arco, pt2 sua intersezione
    ''' con il bordo, pt3 piede sul bordo della perpendicolare dallo spigolo.
    ''' </summary>
    Public Sub CalcoloAreaCriticaPunz_QuaRett_cir2(ByVal ruot As Integer, ByVal xa As Double, ByVal ya As Double, ByVal xb As Double, ByVal yb As Double, _
                                                   ByVal l As Double, ByRef pt1 As G2dPunto, ByRef pt2 As G2dPunto, ByRef pt3 As G2dPunto)
        Dim du, dv As Double
        DistanzeQuadrante(ruot, xa, ya, xb, yb, du, dv)
        dv = Math.Min(Math.Max(dv, 0), l)
        pt1 = PuntoQuadrante(ruot, xa, ya, l, 0)
        pt2 = PuntoQuadrante(ruot, xa, ya, Math.Sqrt(l * l - dv * dv), dv)
        pt3 = PuntoQuadrante(ruot, xa, ya, 0, dv)
    End Sub

    ''' <summary>
    ''' Caso 3, arco tagliato dal solo primo bordo: pt1 piede sul bordo della perpendicolare dallo
    ''' spigolo, pt2 intersezione dell'arco con il bordo, pt3 fine dell'arco.
    ''' </summary>
    Public Sub CalcoloAreaCriticaPunz_QuaRett_cir3(ByVal ruot As Integer, ByVal xa As Double, ByVal ya As Double, ByVal xb As Double, ByVal yb As Double, _
                                                   ByVal l As Double, ByRef pt1 As G2dPunto, ByRef pt2 As G2dPunto, ByRef pt3 As G2dPunto)
        Dim du, dv As Double
        DistanzeQuadrante(ruot, xa, ya, xb, yb, du, dv)
        du = Math.Min(Math.Max(du, 0), l)
        pt1 = PuntoQuadrante(ruot, xa, ya, du, 0)
        pt2 = PuntoQuadrante(ruot, xa, ya, du, Math.Sqrt(l * l - du * du))
        pt3 = PuntoQuadrante(ruot, xa, ya, 0, l)
    End Sub

    ''' <summary>
    ''' Caso 4, arco tagliato da entrambi i bordi con lo spigolo del plinto fuori dal cerchio: pt1
    ''' e pt4 piedi sui bordi delle perpendicolari dallo spigolo del pilastro, pt2 e pt3
    ''' intersezioni dell'arco con il primo e il secondo bordo.
    ''' </summary>
    Public Sub CalcoloAreaCriticaPunz_QuaRett_cir4(ByVal ruot As Integer, ByVal xa As Double, ByVal ya As Double, ByVal xb As Double, ByVal yb As Double, _
                                                   ByVal l As Double, ByRef pt1 As G2dPunto, ByRef pt2 As G2dPunto, ByRef pt3 As G2dPunto, ByRef pt4 As G2dPunto)
        Dim du, dv As Double
        DistanzeQuadrante(ruot, xa, ya, xb, yb, du, dv)
        du = Math.Min(Math.Max(du, 0), l)
        dv = Math.Min(Math.Max(dv, 0), l)
        pt1 = PuntoQuadrante(ruot, xa, ya, du, 0)
        pt2 = PuntoQuadrante(ruot, xa, ya, du, Math.Sqrt(l * l - du * du))
        pt3 = PuntoQuadrante(ruot, xa, ya, Math.Sqrt(l * l - dv * dv), dv)
        pt4 = PuntoQuadrante(ruot, xa, ya, 0, dv)
    End Sub

    ''' <summary>
    ''' Caso 5, spigolo del plinto dentro il cerchio: pt1 e pt2 piedi sui due bordi delle
    ''' perpendicolari dallo spigolo del pilastro.
    ''' </summary>
    Public Sub CalcoloAreaCriticaPunz_QuaRett_cir5(ByVal ruot As Integer, ByVal xa As Double, ByVal ya As Double, ByVal xb As Double, ByVal yb As Double, _
                                                   ByVal l As Double, ByRef pt1 As G2dPunto, ByRef pt2 As G2dPunto)
        Dim du, dv As Double
        DistanzeQuadrante(ruot, xa, ya, xb, yb, du, dv)
        pt1 = PuntoQuadrante(ruot, xa, ya, du, 0)
        pt2 = PuntoQuadrante(ruot, xa, ya, 0, dv)
    End Sub

    ''' <summary>
    ''' Disegna il perimetro critico di punzonamento di ogni plinto con la sua area e il suo
    ''' sviluppo.
    ''' </summary>
    Public Sub AggiungiInfoPunz(ByVal dis As ICadDisegno)
        If dis Is Nothing Then Return
        For i As Integer = 0 To PL1_n_plinti - 1
            If PL9_ver(i).punz_Pucr Is Nothing OrElse PL9_ver(i).punz_Acri <= 0 Then Continue For
            dis.AggiungiPoligono(PL9_ver(i).punz_Pucr, "", Color.Green)
            dis.AggiungiTesto(New G2dPunto(PL1_x_plinto(i), PL1_y_plinto(i)), _
                              String.Format("Acr = {0:N0}; Pcr = {1:N0}", PL9_ver(i).punz_Acri, PL9_ver(i).punz_Pcri), _
                              0, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sotto), "", Color.DarkGreen)
        Next
    End Sub
#End Region

#Region "Punzonamento EC2 e NTC"
    ''' <summary>
    ''' Resistenza unitaria a taglio di riferimento τRd = 0,25·fctk,0.05/γc del calcestruzzo del
    ''' plinto, con fctk,0.05 = 0,7·0,30·fck^(2/3) (fck in N/mm²) [daN/cm²].
    ''' </summary>
    Public Function CalcolaTauRd() As Double
        Dim fck, gc As Double
        If PL5_NTC_ok Then
            fck = PL4_NTC_cls_fck(0) : gc = PL4_NTC_cls_gammac(0)
        Else
            fck = PL4_EC_cls_fck(0) : gc = PL4_EC_cls_gammac(0)
        End If
        If fck <= 0 OrElse gc <= 0 Then Return 0
        Dim fctk As Double = 0.7 * 0.3 * Math.Pow(fck / 10, 2.0 / 3.0) * 10
        Return 0.25 * fctk / gc
    End Function

    ''' <summary>
    ''' Coefficiente β dell'eccentricità del carico di punzonamento (EC2 6.4.3, pilastro interno):
    ''' β = 1 + 1,8·√((ex/by)² + (ey/bx)²), con le eccentricità del caso alla base del pilastro e
    ''' i lati bx, by del perimetro critico; 1 con sforzo normale nullo o di trazione.
    ''' </summary>
    Public Function CalcolaBeta(ByVal indpm As Integer, ByVal indcas As Integer, ByVal indses As Integer) As Double
        Dim Nor, Mx, My, Tx, Ty As Double
        SollTotali(indcas, indses, indpm, 1, Nor, Mx, My, Tx, Ty)
        If Nor <= 0 Then Return 1
        Dim bx, by As Double
        DimensioniPilastro(indpm, bx, by)
        bx += 2 * PL9_ver(indpm).punz_l
        by += 2 * PL9_ver(indpm).punz_l
        If bx <= 0 OrElse by <= 0 Then Return 1
        Dim ex As Double = My / Nor
        Dim ey As Double = Mx / Nor
        Return 1 + 1.8 * Math.Sqrt((ex / by) ^ 2 + (ey / bx) ^ 2)
    End Function

    ' Lati dell'impronta del pilastro o del bicchiere del punto maglia lungo x e lungo y.
    Private Sub DimensioniPilastro(ByVal ipm As Integer, ByRef bx As Double, ByRef by As Double)
        Dim ib As Integer = PL1_puntat_bicch(ipm)
        bx = 0 : by = 0
        Select Case PL1_tipo_bicch(ipm)
            Case tipo_bicch.pil_quadrato
                bx = PL1_pil_quad_A(ib) : by = bx
            Case tipo_bicch.pil_rettangolare
                bx = PL1_pil_rett_A(ib) : by = PL1_pil_rett_B(ib)
            Case tipo_bicch.pil_circolare
                bx = PL1_pil_circ_A(ib) : by = bx
            Case tipo_bicch.rastremato
                bx = PL1_bc_rastr_A(ib) : by = PL1_bc_rastr_B(ib)
            Case tipo_bicch.pil_formaLibera
                bx = PL1_pil_flib_bas(ib) : by = PL1_pil_flib_alt(ib)
        End Select
    End Sub
#End Region

#Region "Geometria delle verifiche a flessione e taglio"
    ''' <summary>
    ''' Per la direzione xoy (0 x, 1 y): lato b del plinto lungo la direzione, lato a della
    ''' sezione e posizione d del pilastro rispetto al centro del plinto.
    ''' </summary>
    Public Sub CalcolaGeometrieXverifiche(ByVal indpm As Integer, ByVal xoy As Integer, ByRef b As Double, ByRef a As Double, ByRef d As Double)
        Dim s As Integer = PL1_puntat_plinto(indpm)
        b = 0 : a = 0 : d = 0
        Select Case PL1_tipo_plinto(indpm)
            Case tipo_plinto.quadrato
                If xoy = 0 Then
                    b = PL1_pl_quad_B(s) : a = PL1_pl_quad_A(s) : d = 0.5 * PL1_pl_quad_B(s) - PL1_pl_quad_d(s)
                Else
                    b = PL1_pl_quad_A(s) : a = PL1_pl_quad_B(s) : d = 0.5 * PL1_pl_quad_A(s) - PL1_pl_quad_f(s)
                End If
            Case tipo_plinto.rettangolare
                If xoy = 0 Then
                    b = PL1_pl_rett_B(s) : a = PL1_pl_rett_A(s) : d = 0.5 * PL1_pl_rett_B(s) - PL1_pl_rett_d(s)
                Else
                    b = PL1_pl_rett_A(s) : a = PL1_pl_rett_B(s) : d = 0.5 * PL1_pl_rett_A(s) - PL1_pl_rett_f(s)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Sezioni di verifica del lato sxodx (0 verso -b/2, 1 verso +b/2) per il pilastro in d:
    ''' ascissa del filo del pilastro xfil, della sezione a flessione xmom (il filo) e della sezione
    ''' a taglio xtag (a un'altezza utile dal filo, non oltre il bordo del plinto).
    ''' </summary>
    Public Sub CalcolaGeometrieXverifiche_Pil(ByVal indpm As Integer, ByVal xoy As Integer, ByVal sxodx As Integer, ByVal d As Double, _
                                              ByRef xfil As Double, ByRef xmom As Double, ByRef xtag As Double)
        Dim b, a, dd As Double
        Dim bx, by As Double
        CalcolaGeometrieXverifiche(indpm, xoy, b, a, dd)
        DimensioniPilastro(indpm, bx, by)
        Dim ap As Double = 0.5 * If(xoy = 0, bx, by)
        Dim s As Integer = PL1_puntat_plinto(indpm)
        Dim hu As Double
        Select Case PL1_tipo_plinto(indpm)
            Case tipo_plinto.quadrato
                hu = PL1_pl_quad_H(s) - PL6_quad_inf_r2(s)
            Case tipo_plinto.rettangolare
                hu = PL1_pl_rett_H(s) - PL6_rett_inf_r2(s)
        End Select
        If sxodx = 0 Then
            xfil = d - ap
            xmom = xfil
            xtag = Math.Max(xfil - hu, -0.5 * b)
        Else
            xfil = d + ap
            xmom = xfil
            xtag = Math.Min(xfil + hu, 0.5 * b)
        End If
    End Sub

    ''' <summary>
    ''' Barre dello strato sos (0 inferiore, 1 superiore) del gruppo xoy del tipo di plinto
    ''' quadrato ipl tagliate dalla sezione all'ascissa coosez (dal centro del plinto): numero, area
    ''' e distanza media dal lembo dello strato.
    ''' </summary>
    Public Sub FerriInPlintoQuad(ByVal ipl As Integer, ByVal coosez As Double, ByVal sos As Integer, ByVal xoy As Integer, ByVal info As PL9_info_fer)
        ' Le barre del gruppo 1 corrono lungo x (lato B), quelle del gruppo 0 lungo y (lato A).
        Dim lung As Double = If(xoy = 1, PL1_pl_quad_B(ipl), PL1_pl_quad_A(ipl))
        Dim copr As Double = If(sos = 0, PL6_quad_inf_r2(ipl), PL6_quad_sup_r2(ipl))
        Dim lat As Double = If(sos = 0, PL6_quad_inf_r1(ipl), PL6_quad_sup_r1(ipl))
        Dim ncam As Integer = PL7_quad_camp_numCam(ipl, sos, xoy)
        Dim nfer(ncam - 1), pfer(ncam - 1) As Integer
        For i As Integer = 0 To ncam - 1
            nfer(i) = PL7_quad_camp_numFer(ipl, sos, xoy, i)
            pfer(i) = PL7_quad_camp_puntatF(ipl, sos, xoy, i)
        Next
        FerriInSezione(lung, lat, copr, coosez, nfer, pfer, info)
    End Sub

    ''' <summary>Come FerriInPlintoQuad, per il tipo di plinto rettangolare ipl.</summary>
    Public Sub FerriInPlintoRett(ByVal ipl As Integer, ByVal coosez As Double, ByVal sos As Integer, ByVal xoy As Integer, ByVal info As PL9_info_fer)
        Dim lung As Double = If(xoy = 1, PL1_pl_rett_B(ipl), PL1_pl_rett_A(ipl))
        Dim copr As Double = If(sos = 0, PL6_rett_inf_r2(ipl), PL6_rett_sup_r2(ipl))
        Dim lat As Double = If(sos = 0, PL6_rett_inf_r1(ipl), PL6_rett_sup_r1(ipl))
        Dim ncam As Integer = PL7_rett_camp_numCam(ipl, sos, xoy)
        Dim nfer(ncam - 1), pfer(ncam - 1) As Integer
        For i As Integer = 0 To ncam - 1
            nfer(i) = PL7_rett_camp_numFer(ipl, sos, xoy, i)
            pfer(i) = PL7_rett_camp_puntatF(ipl, sos, xoy, i)
        Next
        FerriInSezione(lung, lat, copr, coosez, nfer, pfer, info)
    End Sub

    ' Le barre corrono per tutta la lunghezza lung meno i copriferri laterali lat: la sezione in
    ' coosez le taglia tutte se cade dentro; la quota della barra è il copriferro più il raggio.
    Private Sub FerriInSezione(ByVal lung As Double, ByVal lat As Double, ByVal copr As Double, ByVal coosez As Double, _
                               ByVal nfer() As Integer, ByVal pfer() As Integer, ByVal info As PL9_info_fer)
        info.m_nfer = 0
        info.m_afer = 0
        info.m_zmed = 0
        If Math.Abs(coosez) > 0.5 * lung - lat Then Return
        Dim sz As Double = 0
        For i As Integer = 0 To nfer.Length - 1
            Dim phi As Double = PL8_fer_phi(pfer(i))
            Dim af As Double = nfer(i) * Math.PI * phi * phi / 4
            info.m_nfer += nfer(i)
            info.m_afer += af
            sz += af * (copr + 0.5 * phi)
        Next
        If info.m_afer > 0 Then info.m_zmed = sz / info.m_afer
    End Sub

    ''' <summary>
    ''' Area dell'armatura del magrone armato del punto maglia nella direzione xoy: le barre nX
    ''' (xoy 0) o nY (xoy 1) del diametro dato.
    ''' </summary>
    Public Function CalcolaFerriSMagrone(ByVal xoy As Integer, ByVal indpm As Integer) As Double
        Dim s As Integer = PL1_puntat_plinto(indpm)
        Dim n As Integer, phi As Double
        Select Case PL1_tipo_plinto(indpm)
            Case tipo_plinto.quadrato
                n = If(xoy = 0, PL1_pl_quad_magrS_nX(s), PL1_pl_quad_magrS_nY(s))
                phi = PL1_pl_quad_magrS_phi(s)
            Case tipo_plinto.rettangolare
                n = If(xoy = 0, PL1_pl_rett_magrS_nX(s), PL1_pl_rett_magrS_nY(s))
                phi = PL1_pl_rett_magrS_phi(s)
        End Select
        Return n * Math.PI * phi * phi / 4
    End Function
#End Region

#Region "Sollecitazioni estreme dei pali"
    ''' <summary>
    ''' Sollecitazioni estreme del palo ipal del punto maglia su tutti i casi e sestetti calcolati:
    ''' valori massimi e minimi di sforzo normale, momenti e tagli con il loro caso e sestetto.
    ''' </summary>
    Public Sub CalcolaMaxMinSollPali(ByVal ipm As Integer, ByVal ipal As Integer)
        Dim np As Integer = 0
        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato : np = PL10_quad_num_paliplinto(PL1_puntat_plinto(ipm))
            Case tipo_plinto.rettangolare : np = PL10_rett_num_paliplinto(PL1_puntat_plinto(ipm))
        End Select
        With PL9_ver(ipm)
            If .z_pali_Nmax Is Nothing OrElse .z_pali_Nmax.Length < np Then
                ReDim .z_pali_Nmax(np - 1) : ReDim .z_pali_Nmax_c(np - 1) : ReDim .z_pali_Nmax_s(np - 1)
                ReDim .z_pali_Nmin(np - 1) : ReDim .z_pali_Nmin_c(np - 1) : ReDim .z_pali_Nmin_s(np - 1)
                ReDim .z_pali_MXmax(np - 1) : ReDim .z_pali_MXmax_c(np - 1) : ReDim .z_pali_MXmax_s(np - 1)
                ReDim .z_pali_MXmin(np - 1) : ReDim .z_pali_MXmin_c(np - 1) : ReDim .z_pali_MXmin_s(np - 1)
                ReDim .z_pali_MYmax(np - 1) : ReDim .z_pali_MYmax_c(np - 1) : ReDim .z_pali_MYmax_s(np - 1)
                ReDim .z_pali_MYmin(np - 1) : ReDim .z_pali_MYmin_c(np - 1) : ReDim .z_pali_MYmin_s(np - 1)
                ReDim .z_pali_TXmax(np - 1) : ReDim .z_pali_TXmax_c(np - 1) : ReDim .z_pali_TXmax_s(np - 1)
                ReDim .z_pali_TXmin(np - 1) : ReDim .z_pali_TXmin_c(np - 1) : ReDim .z_pali_TXmin_s(np - 1)
                ReDim .z_pali_TYmax(np - 1) : ReDim .z_pali_TYmax_c(np - 1) : ReDim .z_pali_TYmax_s(np - 1)
                ReDim .z_pali_TYmin(np - 1) : ReDim .z_pali_TYmin_c(np - 1) : ReDim .z_pali_TYmin_s(np - 1)
            End If
            .z_pali_Nmax(ipal) = Double.NegativeInfinity : .z_pali_Nmin(ipal) = Double.PositiveInfinity
            .z_pali_MXmax(ipal) = Double.NegativeInfinity : .z_pali_MXmin(ipal) = Double.PositiveInfinity
            .z_pali_MYmax(ipal) = Double.NegativeInfinity : .z_pali_MYmin(ipal) = Double.PositiveInfinity
            .z_pali_TXmax(ipal) = Double.NegativeInfinity : .z_pali_TXmin(ipal) = Double.PositiveInfinity
            .z_pali_TYmax(ipal) = Double.NegativeInfinity : .z_pali_TYmin(ipal) = Double.PositiveInfinity
            If .pali_calc Is Nothing Then Return
            For j As Integer = 0 To PL2_cascar_num - 1
                For k As Integer = 0 To PL2_cascar_numQuint(j) - 1
                    If Not .pali_calc(j, k, ipal) Then Continue For
                    Estremo(.pali_Norm(j, k, ipal), j, k, .z_pali_Nmax(ipal), .z_pali_Nmax_c(ipal), .z_pali_Nmax_s(ipal), _
                            .z_pali_Nmin(ipal), .z_pali_Nmin_c(ipal), .z_pali_Nmin_s(ipal))
                    Estremo(.pali_Momx(j, k, ipal), j, k, .z_pali_MXmax(ipal), .z_pali_MXmax_c(ipal), .z_pali_MXmax_s(ipal), _
                            .z_pali_MXmin(ipal), .z_pali_MXmin_c(ipal), .z_pali_MXmin_s(ipal))
                    Estremo(.pali_Momy(j, k, ipal), j, k, .z_pali_MYmax(ipal), .z_pali_MYmax_c(ipal), .z_pali_MYmax_s(ipal), _
                            .z_pali_MYmin(ipal), .z_pali_MYmin_c(ipal), .z_pali_MYmin_s(ipal))
                    Estremo(.pali_Tagx(j, k, ipal), j, k, .z_pali_TXmax(ipal), .z_pali_TXmax_c(ipal), .z_pali_TXmax_s(ipal), _
                            .z_pali_TXmin(ipal), .z_pali_TXmin_c(ipal), .z_pali_TXmin_s(ipal))
                    Estremo(.pali_Tagy(j, k, ipal), j, k, .z_pali_TYmax(ipal), .z_pali_TYmax_c(ipal), .z_pali_TYmax_s(ipal), _
                            .z_pali_TYmin(ipal), .z_pali_TYmin_c(ipal), .z_pali_TYmin_s(ipal))
                Next
            Next
        End With
    End Sub

    Private Sub Estremo(ByVal v As Double, ByVal ic As Integer, ByVal [is] As Integer, _
                        ByRef vmax As Double, ByRef icmax As Integer, ByRef ismax As Integer, _
                        ByRef vmin As Double, ByRef icmin As Integer, ByRef ismin As Integer)
        If v > vmax Then vmax = v : icmax = ic : ismax = [is]
        If v < vmin Then vmin = v : icmin = ic : ismin = [is]
    End Sub

    ''' <summary>
    ''' Sollecitazioni estreme dei pali del tipo itp sui punti maglia dati: per ciascuna il punto
    ''' maglia, il caso, il sestetto e il palo in cui si trova (-1 se nessun palo di quel tipo ha
    ''' sollecitazioni calcolate).
    ''' </summary>
    Public Sub CalcolaMassimeSoll_xTipoPalo(ByVal pm() As Integer, ByVal itp As Integer)
        Dim vmax(4), vmin(4) As Double
        Dim imax(4, 3), imin(4, 3) As Integer
        For q As Integer = 0 To 4
            vmax(q) = Double.NegativeInfinity : vmin(q) = Double.PositiveInfinity
            For r As Integer = 0 To 3
                imax(q, r) = -1 : imin(q, r) = -1
            Next
        Next
        For Each ipm As Integer In pm
            If PL9_ver(ipm).pali_calc Is Nothing Then Continue For
            Dim s As Integer = PL1_puntat_plinto(ipm)
            Dim np As Integer = 0
            Select Case PL1_tipo_plinto(ipm)
                Case tipo_plinto.quadrato : np = PL10_quad_num_paliplinto(s)
                Case tipo_plinto.rettangolare : np = PL10_rett_num_paliplinto(s)
            End Select
            For k As Integer = 0 To np - 1
                Dim tp As Integer = If(PL1_tipo_plinto(ipm) = tipo_plinto.quadrato, PL10_quad_puntat_palo(s, k), PL10_rett_puntat_palo(s, k))
                If tp <> itp Then Continue For
                For ic As Integer = 0 To PL2_cascar_num - 1
                    For [is] As Integer = 0 To PL2_cascar_numQuint(ic) - 1
                        If Not PL9_ver(ipm).pali_calc(ic, [is], k) Then Continue For
                        Dim v() As Double = {PL9_ver(ipm).pali_Norm(ic, [is], k), PL9_ver(ipm).pali_Momx(ic, [is], k), _
                                             PL9_ver(ipm).pali_Momy(ic, [is], k), PL9_ver(ipm).pali_Tagx(ic, [is], k), _
                                             PL9_ver(ipm).pali_Tagy(ic, [is], k)}
                        For q As Integer = 0 To 4
                            If v(q) > vmax(q) Then
                                vmax(q) = v(q) : imax(q, 0) = ipm : imax(q, 1) = ic : imax(q, 2) = [is] : imax(q, 3) = k
                            End If
                            If v(q) < vmin(q) Then
                                vmin(q) = v(q) : imin(q, 0) = ipm : imin(q, 1) = ic : imin(q, 2) = [is] : imin(q, 3) = k
                            End If
                        Next
                    Next
                Next
            Next
        Next
        SMTP_NorMax_ipm(itp) = imax(0, 0) : SMTP_NorMax_icas(itp) = imax(0, 1) : SMTP_NorMax_ises(itp) = imax(0, 2) : SMTP_NorMax_ipal(itp) = imax(0, 3)
        SMTP_NorMin_ipm(itp) = imin(0, 0) : SMTP_NorMin_icas(itp) = imin(0, 1) : SMTP_NorMin_ises(itp) = imin(0, 2) : SMTP_NorMin_ipal(itp) = imin(0, 3)
        SMTP_MomXMax_ipm(itp) = imax(1, 0) : SMTP_MomXMax_icas(itp) = imax(1, 1) : SMTP_MomXMax_ises(itp) = imax(1, 2) : SMTP_MomXMax_ipal(itp) = imax(1, 3)
        SMTP_MomXMin_ipm(itp) = imin(1, 0) : SMTP_MomXMin_icas(itp) = imin(1, 1) : SMTP_MomXMin_ises(itp) = imin(1, 2) : SMTP_MomXMin_ipal(itp) = imin(1, 3)
        SMTP_MomYMax_ipm(itp) = imax(2, 0) : SMTP_MomYMax_icas(itp) = imax(2, 1) : SMTP_MomYMax_ises(itp) = imax(2, 2) : SMTP_MomYMax_ipal(itp) = imax(2, 3)
        SMTP_MomYMin_ipm(itp) = imin(2, 0) : SMTP_MomYMin_icas(itp) = imin(2, 1) : SMTP_MomYMin_ises(itp) = imin(2, 2) : SMTP_MomYMin_ipal(itp) = imin(2, 3)
        SMTP_TagXMax_ipm(itp) = imax(3, 0) : SMTP_TagXMax_icas(itp) = imax(3, 1) : SMTP_TagXMax_ises(itp) = imax(3, 2) : SMTP_TagXMax_ipal(itp) = imax(3, 3)
        SMTP_TagXMin_ipm(itp) = imin(3, 0) : SMTP_TagXMin_icas(itp) = imin(3, 1) : SMTP_TagXMin_ises(itp) = imin(3, 2) : SMTP_TagXMin_ipal(itp) = imin(3, 3)
        SMTP_TagYMax_ipm(itp) = imax(4, 0) : SMTP_TagYMax_icas(itp) = imax(4, 1) : SMTP_TagYMax_ises(itp) = imax(4, 2) : SMTP_TagYMax_ipal(itp) = imax(4, 3)
        SMTP_TagYMin_ipm(itp) = imin(4, 0) : SMTP_TagYMin_icas(itp) = imin(4, 1) : SMTP_TagYMin_ises(itp) = imin(4, 2) : SMTP_TagYMin_ipal(itp) = imin(4, 3)
    End Sub
#End Region

#Region "Esportazione ai programmi dei pali"
    ''' <summary>
    ''' Scrive il file di scambio per IS_Pali: per i punti maglia su pali dati, i pali (tipo,
    ''' diametro, lunghezza, posizione), la stratigrafia e i sestetti alla base del magrone.
    ''' </summary>
    Public Sub EspInPaliDati(ByVal nomefile As String, ByVal ipm() As Integer)
        EspInPali(nomefile, ipm, False)
    End Sub

    ''' <summary>
    ''' Scrive il file di scambio per IS_Palificate: come per IS_Pali, con i pali di ogni punto
    ''' maglia raccolti in una palificata.
    ''' </summary>
    Public Sub EspInPalificate(ByVal nomefile As String, ByVal ipm() As Integer)
        EspInPali(nomefile, ipm, True)
    End Sub

    Private Sub EspInPali(ByVal nomefile As String, ByVal ipm() As Integer, ByVal palificate As Boolean)
        Dim n As Integer = 0
        AppSalvaFile.IniziaSalvataggio(nomefile, g_dp.TitoloProg, g_dp.Release)
        AppSalvaFile.SalvaValore("palificate", palificate)
        For Each i As Integer In ipm
            If i < 0 OrElse i >= PL1_n_plinti OrElse Not PuntoMagliaSuPali(i) Then Continue For
            Dim s As Integer = PL1_puntat_plinto(i)
            Dim pal() As G2dPunto = CentriPali(i)
            AppSalvaFile.SalvaValore("punto_maglia", i, n)
            AppSalvaFile.SalvaValore("x", PL1_x_plinto(i), n)
            AppSalvaFile.SalvaValore("y", PL1_y_plinto(i), n)
            AppSalvaFile.SalvaValore("z", PL1_z_plinto(i), n)
            AppSalvaFile.SalvaValore("numero_pali", pal.Length, n)
            For k As Integer = 0 To pal.Length - 1
                Dim tp As Integer = If(PL1_tipo_plinto(i) = tipo_plinto.quadrato, PL10_quad_puntat_palo(s, k), PL10_rett_puntat_palo(s, k))
                AppSalvaFile.SalvaValore("palo_tipo", CInt(PL10_pal_cls_tipo(tp)), n, k)
                AppSalvaFile.SalvaValore("palo_diametro", PL10_pal_cls_diam(tp), n, k)
                AppSalvaFile.SalvaValore("palo_lunghezza", PL10_pal_cls_lung(tp), n, k)
                AppSalvaFile.SalvaValore("palo_x", pal(k).x, n, k)
                AppSalvaFile.SalvaValore("palo_y", pal(k).y, n, k)
            Next
            Dim st As Integer = PL1_puntat_stra(i)
            AppSalvaFile.SalvaValore("numero_strati", PL3_str_num(st), n)
            For j As Integer = 0 To PL3_str_num(st) - 1
                Dim t As Integer = PL3_str_punter(j, st)
                AppSalvaFile.SalvaValore("strato_quota", PL3_str_quota(j, st), n, j)
                AppSalvaFile.SalvaValore("strato_nome", PL3_str_nome(j, st), n, j)
                AppSalvaFile.SalvaValore("strato_tipo", CInt(PL3_tr_tipo(t)), n, j)
                AppSalvaFile.SalvaValore("strato_peso", PL3_tr_pesoVol(t), n, j)
                AppSalvaFile.SalvaValore("strato_peso_saturo", PL3_tr_pesoVolSat(t), n, j)
                AppSalvaFile.SalvaValore("strato_fi", PL3_tr_angAttr(t), n, j)
                AppSalvaFile.SalvaValore("strato_coesione", PL3_tr_coes(t), n, j)
                AppSalvaFile.SalvaValore("strato_su", PL3_tr_resTaglio(t), n, j)
            Next
            Dim q As Integer = 0
            For ic As Integer = 0 To PL2_cascar_num - 1
                For [is] As Integer = 0 To PL2_cascar_numQuint(ic) - 1
                    Dim Nor, Mx, My, Tx, Ty As Double
                    SollTotali(ic, [is], i, 3, Nor, Mx, My, Tx, Ty)
                    AppSalvaFile.SalvaValore("sol_nome", PL2_cascar_nome(ic) & " - " & PL2_cascar_tipo(ic).ToString, n, q)
                    AppSalvaFile.SalvaValore("sol_N", Nor, n, q)
                    AppSalvaFile.SalvaValore("sol_Mx", Mx, n, q)
                    AppSalvaFile.SalvaValore("sol_My", My, n, q)
                    AppSalvaFile.SalvaValore("sol_Tx", Tx, n, q)
                    AppSalvaFile.SalvaValore("sol_Ty", Ty, n, q)
                    q += 1
                Next
            Next
            AppSalvaFile.SalvaValore("numero_sollecitazioni", q, n)
            n += 1
        Next
        AppSalvaFile.SalvaValore("numero_punti_maglia", n)
        AppSalvaFile.TerminaSalvataggio()
    End Sub
#End Region

End Module

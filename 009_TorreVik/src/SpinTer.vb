Namespace TorreVik
''' <summary>
''' Spinte del terreno sul muro con il metodo del cuneo di tentativo (GeoMuroSpintaCuneo): il
''' profilo di calcolo è il contorno del muro a monte (paramento, suola di monte e suo bordo), il
''' terreno sta dalla parte delle x crescenti. Forze in daN per la larghezza del modulo
''' ESG1_intmod_val, pressioni in daN/cm2.
''' </summary>
Module SpinTer

    ''' <summary>Distanza massima in quota tra i punti di calcolo delle pressioni.</summary>
    Private Const PASSO_PRESSIONI As Double = 20.0

    ''' <summary>
    ''' Coefficienti parziali del terreno del caso icas (approccio e tipo di combinazione):
    ''' coesione, tangente dell'angolo d'attrito, resistenza non drenata e compressione
    ''' monoassiale.
    ''' </summary>
    Friend Sub ImpostaDatiSpinteCoefTerreno(ByVal icas As Integer, ByRef cc As Double, ByRef cphi As Double, ByRef csu As Double, ByRef cqu As Double)
        Dim m2 As Boolean
        Select Case CAS1_tipo(icas)
            Case tipo_cas.SLU_GEO, tipo_cas.SLU_EQU
                m2 = True
            Case tipo_cas.SLU
                ' EC approccio 3 (A1 A2) usa M2 anche per la combinazione unica
                m2 = (NOR_nor = NormativaUsata.EC AndAlso NOR_EC_appro = ApprocciEC.approccio3)
            Case Else
                m2 = False
        End Select
        If NOR_nor = NormativaUsata.EC Then
            If m2 Then
                cc = NOR_EC_M2_c : cphi = NOR_EC_M2_phi : csu = NOR_EC_M2_su
            Else
                cc = NOR_EC_M1_c : cphi = NOR_EC_M1_phi : csu = NOR_EC_M1_su
            End If
        Else
            If m2 Then
                cc = NOR_NTC_M2_c : cphi = NOR_NTC_M2_phi : csu = NOR_NTC_M2_su
            Else
                cc = NOR_NTC_M1_c : cphi = NOR_NTC_M1_phi : csu = NOR_NTC_M1_su
            End If
        End If
        ' la compressione monoassiale segue la resistenza non drenata
        cqu = csu
        If cc <= 0 Then cc = 1
        If cphi <= 0 Then cphi = 1
        If csu <= 0 Then csu = 1
        If cqu <= 0 Then cqu = 1
    End Sub

    ''' <summary>Angolo d'attrito di calcolo (gradi) del terreno it nel caso icas.</summary>
    Private Function FiCalcolo(ByVal it As Integer, ByVal cphi As Double) As Double
        Return Math.Atan(Math.Tan(TRF1_ter_phi(it) * FEM_temp_AttrSG * Math.PI / 180.0) / cphi) * 180.0 / Math.PI
    End Function

    ''' <summary>Coesione di calcolo del terreno it (efficace o non drenata, o da qu per la roccia).</summary>
    Private Function CoeCalcolo(ByVal it As Integer, ByVal cc As Double, ByVal csu As Double, ByVal cqu As Double) As Double
        Select Case TRF1_ter_tipo(it)
            Case Tipo_Ter.coesivo
                If TRF1_ter_coe_si(it) Then Return TRF1_ter_coe(it) / cc
                If TRF1_ter_su_si(it) Then Return TRF1_ter_su(it) * FEM_temp_AttrSG / csu
            Case Tipo_Ter.roccia
                If TRF1_ter_qu_si(it) Then Return 0.5 * TRF1_ter_qu(it) / cqu
                If TRF1_ter_coe_si(it) Then Return TRF1_ter_coe(it) / cc
            Case Else
                Return TRF1_ter_coe(it) / cc
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Dati del calcolo delle spinte del caso icas: contorno di monte del muro, piano campagna,
    ''' strati, falda, sovraccarichi e sisma (sismatt).
    ''' </summary>
    Friend Function ImpostaDatiSpinte(ByVal icas As Integer, ByVal sismatt As Boolean) As GeoMuroSpintaCuneo
        If poldb_prfM_muro Is Nothing OrElse poldb_prfM_muro.NumVertici < 2 Then Return Nothing
        If poldb_prfM Is Nothing OrElse poldb_prfM.NumVertici < 2 Then Return Nothing
        If TRF1_str_num <= 0 Then Return Nothing

        Dim cc, cphi, csu, cqu As Double
        ImpostaDatiSpinteCoefTerreno(icas, cc, cphi, csu, cqu)

        Dim ep As New GeoMuroSpintaCuneo(poldb_prfM_muro.Clone, poldb_prfM.Clone)
        ep.Profondita = ESG1_intmod_val
        ep.Precisione = 0.01
        ep.PassoAngolo = 1.0

        For i As Integer = 0 To TRF1_str_num - 1
            Dim it As Integer = TRF1_str_punter(i)
            Dim fi As Double = FiCalcolo(it, cphi)
            Dim ds As New GeoMuroSpintaCuneo.DatiStrato(TRF1_str_h(i), fi, CoeCalcolo(it, cc, csu, cqu), TRF1_ter_g_d(it), TRF1_ter_g_s(it))
            If i = 0 Then ds.PuntoStrato = poldb_prfM.Vertice(0)
            ' attrito e aderenza muro-terreno e terreno-terreno come frazioni dei valori del terreno
            ds.DeltaMurTer = fi * FEM_temp_AttrMT
            ds.DeltaTerTer = fi * FEM_temp_AttrTT
            ds.AdMurTer = ds.Coe * FEM_temp_AdeMT
            ds.AdTerTer = ds.Coe * FEM_temp_AdeTT
            ep.AggiungiStrato(ds)
        Next

        If TRF1_fld_si Then
            ep.Falda = New GeoMuroSpintaCuneo.DatiFalda(TRF1_fld_h_M, TRF1_fld_g_w)
        End If

        ' sovraccarichi sul terreno di monte
        If CAR1_Tnas_si Then
            For k As Integer = 0 To CAR1_Tnas_num - 1
                Dim y0 As Double = QuotaTerrenoMonte(CAR1_Tnas_xi(k))
                Dim y1 As Double = QuotaTerrenoMonte(CAR1_Tnas_xf(k))
                If CAR1_Tnas_z_tipo(k) <> 0 Then y0 = CAR1_Tnas_z(k) : y1 = CAR1_Tnas_z(k)
                Dim q1 As Double = If(CAR1_Tnas_rett(k), CAR1_Tnas_int0(k), CAR1_Tnas_int1(k))
                Dim cd As New GeoMuroSpintaCuneo.DatiCaricoDistribuito(New G2dPunto(CAR1_Tnas_xi(k), y0), New G2dPunto(CAR1_Tnas_xf(k), y1),
                                                                       New G2dVettore(0, -CAR1_Tnas_int0(k)), New G2dVettore(0, -q1))
                cd.CoefficienteCuneoStatico = CAS1_C_ter_nas(icas, k)
                cd.CoefficienteCuneoSismico = CAS1_C_ter_nas_sism(icas, k)
                cd.CoefficienteMensolaStatico = CAS1_C_ter_nas(icas, k)
                cd.CoefficienteMensolaSismico = CAS1_C_ter_nas_sism(icas, k)
                ep.AggiungiCaricoDistribuito(cd)
            Next
        End If
        If CAR1_Tpun_si Then
            For k As Integer = 0 To CAR1_Tpun_num - 1
                Dim y As Double = If(CAR1_Tpun_z_tipo(k) = 0, QuotaTerrenoMonte(CAR1_Tpun_X(k)), CAR1_Tpun_Z(k))
                Dim cp As New GeoMuroSpintaCuneo.DatiCaricoConcentrato(New G2dPunto(CAR1_Tpun_X(k), y), New G2dVettore(0, -CAR1_Tpun_N(k)))
                cp.CoefficienteCuneoStatico = CAS1_C_ter_pun(icas, k)
                cp.CoefficienteCuneoSismico = CAS1_C_ter_pun_sism(icas, k)
                cp.CoefficienteMensolaStatico = CAS1_C_ter_pun(icas, k)
                cp.CoefficienteMensolaSismico = CAS1_C_ter_pun_sism(icas, k)
                ep.AggiungiCaricoConcentrato(cp)
            Next
        End If

        Dim az As New GeoMuroSpintaCuneo.DatiAzioni
        az.SismaAttivo = sismatt
        If sismatt Then
            az.SismaKh = SSm1_kh
            If CAS1_Ssm_SI_sg(icas) = 0 Then
                az.SismaKv = Math.Abs(SSm1_kv)
            ElseIf CAS1_Ssm_SI_sg(icas) = 1 Then
                az.SismaKv = -Math.Abs(SSm1_kv)
            End If
        End If
        az.CoefficienteTerrenoCuneoStatico = CAS1_cM_terC(icas)
        az.CoefficienteTerrenoCuneoSismico = 1
        az.CoefficienteFaldaCuneoStatico = CAS1_cM_fldC(icas)
        az.CoefficienteTerrenoMensolaStatico = CAS1_cM_terM(icas)
        az.CoefficienteFaldaMensolaStatico = CAS1_cM_fldM(icas)
        ep.Azioni = az

        Return ep
    End Function

    ''' <summary>Quota del piano campagna di monte all'ascissa x.</summary>
    Private Function QuotaTerrenoMonte(ByVal x As Double) As Double
        Dim ip As New G2dInsPunti
        poldb_prfM.Interseca(New G2dPunto(x, 0), G2dVettore.VersoreJy, ip, False)
        If ip.Numero > 0 Then
            ip.OrdinaYCresXCres()
            Return ip.Punto(0).y
        End If
        Return poldb_prfM.Vertice(0).y
    End Function

    ''' <summary>Tipo di spinta sul muro: attiva se scelta nei parametri di calcolo, altrimenti a riposo.</summary>
    Private Function TipoSpintaMuro() As GeoMuroSpintaCuneo.TipoSpinta
        If FEM_temp_ka Then Return GeoMuroSpintaCuneo.TipoSpinta.Attiva
        Return GeoMuroSpintaCuneo.TipoSpinta.A_riposo
    End Function

    ''' <summary>Spinta sul tratto di muro dalla testa alla quota zc.</summary>
    Friend Function CalcolaSpintaAttiva(ByVal ep As GeoMuroSpintaCuneo, ByVal zc As Double) As GeoMuroSpintaCuneo.DatiSpinta
        If ep Is Nothing Then Return Nothing
        Return ep.CalcolaSpinta(zc, TipoSpintaMuro(), 0)
    End Function

    ''' <summary>Tratti orizzontali del contorno di monte del muro (suole su cui grava il terreno).</summary>
    Friend Function SegmentiMensole() As G2dSegmento()
        Dim l As New List(Of G2dSegmento)
        If poldb_prfM_muro IsNot Nothing Then
            For i As Integer = 0 To poldb_prfM_muro.NumVertici - 2
                Dim p0 As G2dPunto = poldb_prfM_muro.Vertice(i)
                Dim p1 As G2dPunto = poldb_prfM_muro.Vertice(i + 1)
                If p1.x > p0.x AndAlso Math.Abs(p1.y - p0.y) < p1.x - p0.x Then l.Add(New G2dSegmento(p0, p1))
            Next
        End If
        Return l.ToArray
    End Function

    ''' <summary>
    ''' Spinte del caso ic: pressioni sui nodi del fusto (ris_P_H, ris_P_V), spinta al livello
    ''' dell'attacco fusto-fondazione (RIS_FT_att), spinta sull'intero contorno di monte senza le
    ''' suole (RIS_FT_ppb), tabella delle forze in quota (ris_Z, ris_FT) e peso del terreno sulla
    ''' suola di monte (ris_FF).
    ''' </summary>
    Friend Sub CalcolaForzePressioni(ByVal ic As Integer)

        For i As Integer = 0 To 200
            ris_P_H(i, ic) = 0 : ris_P_V(i, ic) = 0
            ris_FT_H(i, ic) = 0 : ris_FT_V(i, ic) = 0
        Next
        RIS_FT_att_H(ic) = 0 : RIS_FT_att_V(ic) = 0
        RIS_FT_ppb_H(ic) = 0 : RIS_FT_ppb_V(ic) = 0
        ris_FF_V(ic) = 0 : ris_FF_P(ic) = G2dPunto.Zero : ris_FF_X0(ic) = 0 : ris_FF_X1(ic) = 0
        ris_FM_num = 0 : ris_FC_num = 0
        ris_Z_num = 0

        Dim ep As GeoMuroSpintaCuneo = ImpostaDatiSpinte(ic, CAS1_Ssm_SI(ic))
        If ep Is Nothing Then Return
        Dim ts As GeoMuroSpintaCuneo.TipoSpinta = TipoSpintaMuro()
        Dim prec As Double = 0.01

        ' forze cumulate lungo il contorno
        Dim dfp As GeoMuroSpintaCuneo.DatiForzePressioni = ep.CalcolaForzePressioni(ts, PASSO_PRESSIONI)
        If dfp Is Nothing Then Return
        ris_Z_num = Math.Min(dfp.Numero, 201)
        For k As Integer = 0 To ris_Z_num - 1
            ris_Z(k) = dfp.Quota(k)
            ris_FT_H(k, ic) = dfp.ForzaX(k)
            ris_FT_V(k, ic) = dfp.ForzaY(k)
        Next

        ' pressioni sul paramento: derivata delle forze cumulate sopra l'attacco del fusto
        Dim zatt As Double = -ESG1_elev_conc_h(ESG1_elev_conc_num - 1)
        Dim zm As New List(Of Double), pxm As New List(Of Double), pym As New List(Of Double)
        For k As Integer = 0 To dfp.Numero - 2
            If dfp.Quota(k + 1) < zatt - prec Then Exit For
            Dim dz As Double = dfp.Quota(k) - dfp.Quota(k + 1)
            If dz <= prec Then Continue For
            zm.Add(0.5 * (dfp.Quota(k) + dfp.Quota(k + 1)))
            pxm.Add((dfp.ForzaX(k + 1) - dfp.ForzaX(k)) / (dz * ESG1_intmod_val))
            pym.Add((dfp.ForzaY(k + 1) - dfp.ForzaY(k)) / (dz * ESG1_intmod_val))
        Next
        If zm.Count > 0 AndAlso f2d IsNot Nothing Then
            Dim cima As Double = dfp.Quota(0)
            For n As Integer = 1 To Math.Min(f2d.fem_nnod, 200)
                If Not MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(n), "concio", "", "=") Then Continue For
                Dim y As Double = f2d.fem_nod(n, 1)
                If y > cima + prec Then Continue For
                ris_P_H(n, ic) = Math.Max(0, Interpola(zm, pxm, y))
                ris_P_V(n, ic) = Interpola(zm, pym, y)
            Next
        End If

        ' spinta fino all'attacco del fusto e sull'intero contorno (senza le suole)
        Dim s_m() As G2dSegmento = SegmentiMensole()
        Dim sa As GeoMuroSpintaCuneo.DatiSpinta = ep.CalcolaSpinta(zatt, ts, 0)
        If sa IsNot Nothing Then
            Dim v As G2dVettore = sa.ForzaRisultante(s_m, prec)
            RIS_FT_att_H(ic) = v.u : RIS_FT_att_V(ic) = v.v
        End If
        Dim zb As Double = poldb_prfM_muro.Vertice(poldb_prfM_muro.NumVertici - 1).y
        Dim sb As GeoMuroSpintaCuneo.DatiSpinta = ep.CalcolaSpinta(zb, ts, 0)
        If sb IsNot Nothing Then
            Dim v As G2dVettore = sb.ForzaRisultante(s_m, prec)
            RIS_FT_ppb_H(ic) = v.u : RIS_FT_ppb_V(ic) = v.v
            ' terreno sulla suola di monte: forze del cuneo sulle suole
            For Each sg As G2dSegmento In s_m
                Dim fm As G2dVettApp = sb.ForzaMensola(sg.p0, sg.p1, prec)
                If fm.Vettore.v <= 0 Then Continue For
                If ris_FF_V(ic) = 0 Then ris_FF_X0(ic) = sg.p0.x
                ris_FF_X1(ic) = sg.p1.x
                ris_FF_P(ic) = New G2dPunto((ris_FF_P(ic).x * ris_FF_V(ic) + fm.Punto.x * fm.Vettore.v) / (ris_FF_V(ic) + fm.Vettore.v), sg.p0.y)
                ris_FF_V(ic) += fm.Vettore.v
            Next
        End If

    End Sub

    ''' <summary>Interpolazione lineare (con estrapolazione) dei valori v dati alle quote z decrescenti.</summary>
    Private Function Interpola(ByVal z As List(Of Double), ByVal v As List(Of Double), ByVal y As Double) As Double
        If z.Count = 1 Then Return v(0)
        Dim j As Integer = z.Count - 2
        For k As Integer = 0 To z.Count - 2
            If y >= z(k + 1) Then j = k : Exit For
        Next
        Dim t As Double = (y - z(j)) / (z(j + 1) - z(j))
        Return v(j) + (v(j + 1) - v(j)) * t
    End Function

End Module
End Namespace

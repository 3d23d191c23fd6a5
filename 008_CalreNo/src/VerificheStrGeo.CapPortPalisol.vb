' Works out the geotechnical checks for shallow footings and pile caps, and exports pile data to
' the external pile programs. TrovaParametriDaStrato must run first for a footing: it finds the
' footing's base depth and the soil layer there, and stores them in PL9_ver(indpm).
' CalcolCedimenti and VerificaScorrimento later read that record. CalcolAreaRidottaCP,
' CalcolCapPort and CalcolCapPort3D fill the ProGeo calculation objects through the Imposta*
' routines and then call Calcola. ImpostaPalisol and its load helpers fill a ModPaliSol from the
' pile layout of the footing. LanciaIsPali and LanciaIsPalificate write a temporary file and start
' the matching program.
Imports MideVan03

Partial Module VerificheStrGeo


    ''' <summary>
    ''' Fills PL9_ver(indpm) with the depths and soil parameters at the underside of the lean
    ''' concrete layer. It also stores the penetrometer test linked to the footing's stratigraphy.
    ''' </summary>
    Public Sub TrovaParametriDaStrato(ByVal indpm As Integer, ByVal msg As MideVan.IMsgEsecuzione)
        Dim punt_prv As Integer
        Dim pt_q As Integer
        Dim tipo_terr As tipo_terreno
        Dim phi As Double
        Dim coesP As Double
        Dim IC As Boolean
        Dim gamd As Double
        Dim gams As Double
        Dim su As Double
        Dim lf As Double
        Dim tipo_prv As tipo_prova
        Dim np_prv As Integer
        ' punt_prv indexes the square or rectangular footing tables, while PL1_puntat_stra(indpm)
        ' indexes the stratigraphy tables.
        Dim tipoPlinto As tipo_plinto = PL1_tipo_plinto(indpm)
        punt_prv = PL1_puntat_plinto(indpm)
        lf = 0
        ' The top of layer 0 of the footing's stratigraphy is taken as ground level.
        Dim z_pc As Double = PL3_str_quota(0, PL1_puntat_stra(indpm))
        Dim z_magrone_inf As Double

        ' The base depth is the footing elevation minus the thickness of whichever layer flag is
        ' set, magr or magrS. For example, with z_plinto = -1.5 and a thickness of 0.1,
        ' z_magrone_inf = -1.6. If neither footing type matches, it stays 0.
        Select Case tipoPlinto
            Case tipo_plinto.quadrato
                If PL1_pl_quad_magr(punt_prv) Then
                    z_magrone_inf = PL1_z_plinto(indpm) - PL1_pl_quad_magr_spess(punt_prv)
                Else
                    z_magrone_inf = PL1_z_plinto(indpm) - PL1_pl_quad_magrS_spess(punt_prv)
                End If
            Case tipo_plinto.rettangolare
                If PL1_pl_rett_magr(punt_prv) Then
                    z_magrone_inf = PL1_z_plinto(indpm) - PL1_pl_rett_magr_spess(punt_prv)
                Else
                    z_magrone_inf = PL1_z_plinto(indpm) - PL1_pl_rett_magrS_spess(punt_prv)
                End If
        End Select

        PL9_ver(indpm).pm_qpp = z_magrone_inf
        PL9_ver(indpm).pm_qpc = z_pc
        ' Embedment depth is ground level minus base elevation. Continuing the example with z_pc =
        ' 0, pm_d = 1.6.
        PL9_ver(indpm).pm_d = z_pc - z_magrone_inf
        PL9_ver(indpm).pm_fald = PL3_str_Falda(PL1_puntat_stra(indpm))
        PL9_ver(indpm).pm_faldz = PL3_str_quotaFalda(PL1_puntat_stra(indpm))

        tipo_prv = PL3_str_tipopr(PL1_puntat_stra(indpm))
        np_prv = PL3_str_puntpr(PL1_puntat_stra(indpm))

        ' TrovaStratoDaQuota returns a negative index when the base elevation is not inside any
        ' layer. The message below treats this as the footing lying above ground level.
        pt_q = TrovaStratoDaQuota(z_magrone_inf, PL1_puntat_stra(indpm))

        ' On error, every strength and weight parameter is stored as zero and the soil type keeps
        ' its default enum value. A later VerificaScorrimento then returns False unless that
        ' default is one of the two soil types it handles.
        If pt_q < 0 Then
            msg.ErrAscoltatore.Errore(String.Format("Quota del plinto ""{0}"" al di sopra del piano campagna!", NomePuntoMaglia(indpm)), g_dp.TitoloProg, MideVan.Err.LivelloErrore.GrossoImpatto)
            phi = 0
            coesP = 0
            gamd = 0
            gams = 0
            su = 0
            IC = False
        Else
            ' PL3_str_punter maps the layer index to a row of the soil-type tables, and all six
            ' soil properties are read from that row.
            tipo_terr = PL3_tr_tipo(PL3_str_punter(pt_q, PL1_puntat_stra(indpm)))
            phi = PL3_tr_angAttr(PL3_str_punter(pt_q, PL1_puntat_stra(indpm)))
            coesP = PL3_tr_coes(PL3_str_punter(pt_q, PL1_puntat_stra(indpm)))
            gamd = PL3_tr_pesoVol(PL3_str_punter(pt_q, PL1_puntat_stra(indpm)))
            gams = PL3_tr_pesoVolSat(PL3_str_punter(pt_q, PL1_puntat_stra(indpm)))
            su = PL3_tr_resTaglio(PL3_str_punter(pt_q, PL1_puntat_stra(indpm)))
            If PL3_str_Falda(PL1_puntat_stra(indpm)) Then
                IC = True
            End If
        End If

        PL9_ver(indpm).pm_tr_tipo = tipo_terr

        PL9_ver(indpm).pm_su = su
        PL9_ver(indpm).pm_fi = phi
        PL9_ver(indpm).pm_coe = coesP
        PL9_ver(indpm).pm_gd = gamd
        PL9_ver(indpm).pm_gt = gams
        PL9_ver(indpm).pm_prv_tip = tipo_prv
        PL9_ver(indpm).pm_prv_ind = np_prv

        ' The warning is only given when the project has at least one CPT or SPT test but none is
        ' linked to this footing.
        If PL9_ver(indpm).pm_prv_tip = tipo_prova.Nessuno And (PL3_cpt_numProve + PL3_spt_numProve > 0) Then
            Dim str_warn As String = NomePuntoMaglia(indpm) & " nessuna prova penetrometrica associata."
            msg.MsgAscoltatore.Messaggio(str_warn, g_dp.TitoloProg, MideVan.Msg.TipoMessaggio.Avviso)
        End If

    End Sub

    ''' <summary>
    ''' Returns in bx and hy the reduced footing sides for an eccentric load. Each side is the full
    ''' side minus twice the eccentricity along it.
    ''' </summary>
    Public Sub CalcolAreaRidottaCP(ByVal ipm As Integer, ByVal Nor As Double, ByVal Momx As Double, ByVal Momy As Double, ByRef bx As Double, ByRef hy As Double)
        Dim bq As Double
        Dim lq As Double
        Dim xn, yn As Double

        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato
                lq = PL1_pl_quad_B(PL1_puntat_plinto(ipm))
                bq = PL1_pl_quad_A(PL1_puntat_plinto(ipm))
                ' When the magr flag is set, each side grows by twice the smaller of the layer's
                ' width and thickness. Otherwise it grows by twice the magrS width.
                If PL1_pl_quad_magr(PL1_puntat_plinto(ipm)) Then
                    lq = lq + Math.Min(PL1_pl_quad_magr_largh(PL1_puntat_plinto(ipm)), PL1_pl_quad_magr_spess(PL1_puntat_plinto(ipm))) * 2
                    bq = bq + Math.Min(PL1_pl_quad_magr_largh(PL1_puntat_plinto(ipm)), PL1_pl_quad_magr_spess(PL1_puntat_plinto(ipm))) * 2
                Else
                    lq = lq + PL1_pl_quad_magrS_largh(PL1_puntat_plinto(ipm)) * 2
                    bq = bq + PL1_pl_quad_magrS_largh(PL1_puntat_plinto(ipm)) * 2
                End If
                ' xn and yn start as the offset of the footing centre from the reference point
                ' given by d and e. These offsets use the footing sides without the added layer.
                xn = 0.5 * PL1_pl_quad_B(PL1_puntat_plinto(ipm)) - PL1_pl_quad_d(PL1_puntat_plinto(ipm))
                yn = 0.5 * PL1_pl_quad_A(PL1_puntat_plinto(ipm)) - PL1_pl_quad_e(PL1_puntat_plinto(ipm))
            Case tipo_plinto.rettangolare
                lq = PL1_pl_rett_B(PL1_puntat_plinto(ipm))
                bq = PL1_pl_rett_A(PL1_puntat_plinto(ipm))
                If PL1_pl_rett_magr(PL1_puntat_plinto(ipm)) Then
                    lq = lq + Math.Min(PL1_pl_rett_magr_largh(PL1_puntat_plinto(ipm)), PL1_pl_rett_magr_spess(PL1_puntat_plinto(ipm))) * 2
                    bq = bq + Math.Min(PL1_pl_rett_magr_largh(PL1_puntat_plinto(ipm)), PL1_pl_rett_magr_spess(PL1_puntat_plinto(ipm))) * 2
                Else
                    lq = lq + PL1_pl_rett_magrS_largh(PL1_puntat_plinto(ipm)) * 2
                    bq = bq + PL1_pl_rett_magrS_largh(PL1_puntat_plinto(ipm)) * 2
                End If
                xn = 0.5 * PL1_pl_rett_B(PL1_puntat_plinto(ipm)) - PL1_pl_rett_d(PL1_puntat_plinto(ipm))
                yn = 0.5 * PL1_pl_rett_A(PL1_puntat_plinto(ipm)) - PL1_pl_rett_e(PL1_puntat_plinto(ipm))
        End Select

        ' The moment eccentricities My/N and Mx/N are added with opposite signs. With Nor = 0 the
        ' moments are ignored and only the geometric offset remains.
        If Nor <> 0 Then
            xn = xn + Momy / Nor
            yn = yn - Momx / Nor
        End If

        ' Both branches give lq - 2*|xn|. For example, lq = 2 and xn = 0.3 give bx = 1.4. If |xn|
        ' exceeds lq/2 the side goes negative.
        If xn < 0 Then
            bx = 2 * (0.5 * lq + xn)
        ElseIf xn > 0 Then
            bx = 2 * (0.5 * lq - xn)
        Else
            bx = lq
        End If

        If yn < 0 Then
            hy = 2 * (0.5 * bq + yn)
        ElseIf yn > 0 Then
            hy = 2 * (0.5 * bq - yn)
        Else
            hy = bq
        End If

    End Sub

    ''' <summary>
    ''' Fills a shallow-foundation bearing-capacity model for one load set and runs it. The method
    ''' stops early if the setup in ImpostaSuperfond reports failure.
    ''' </summary>
    Public Sub CalcolCapPort(ByVal ipm As Integer, ByVal Nor As Double, _
                             ByVal Tagx As Double, ByVal Tagy As Double, _
                             ByVal Momx As Double, ByVal Momy As Double, _
                             ByVal bx As Double, ByVal hy As Double, _
                             ByVal msg As MideVan.IMsgEsecuzione, _
                             ByRef qapp As Double, ByRef qlim_d As Double, _
                             ByRef qlim_nd As Double, ByVal tc As tipo_cas)


        Dim sf As New MideVan.ProGeo.ModSuperFond
        If Not ImpostaSuperfond(sf, ipm, Nor, Tagx, Tagy, Momx, Momy, bx, hy, qapp, qlim_d, qlim_nd, tc) Then
            Return
        End If

        ' Errors from the calculation go to the extended error listener. The Boolean result only
        ' decides whether the method returns early.
        If Not sf.Calcola(msg.ErrAscoltatoreEsteso) Then Return

    End Sub

    ''' <summary>
    ''' Same sequence as CalcolCapPort, but on a ModIperFond object that the caller passes in. The
    ''' load case index and combination index go to ImpostaIperFond.
    ''' </summary>
    Public Sub CalcolCapPort3D(ByVal ipf As MideVan.ProGeo.ModIperFond, ByVal ipm As Integer, _
                                   ByVal Nor As Double, ByVal Tagx As Double, _
                                   ByVal Tagy As Double, ByVal Momx As Double, _
                                   ByVal Momy As Double, _
                                   ByVal icas As Integer, ByVal ises As Integer, _
                                   ByVal msg As MideVan.IMsgEsecuzione, _
                                   ByVal tc As tipo_cas)

        If Not ImpostaIperFond(ipf, ipm, Nor, Tagx, Tagy, Momx, Momy, icas, ises, tc) _
        Then Return

        If Not ipf.Calcola(msg.ErrAscoltatoreEsteso) Then Return

    End Sub

    ''' <summary>
    ''' Computes settlements with the penetrometer test stored by TrovaParametriDaStrato, so that
    ''' routine must have run for ipm. It returns False if setup or calculation fails.
    ''' </summary>
    Public Function CalcolCedimenti(ByVal ipm As Integer, ByVal icas As Integer, _
    ByVal Nor As Double, ByVal msg As MideVan.IMsgEsecuzione, _
    ByRef bas As Double, ByRef lun As Double, ByRef cedim As Double, _
    ByRef cedimlt As Double, ByRef interp As Boolean) As Boolean

        Dim tipoprv As tipo_prova
        Dim indprv As Integer
        Dim cedimLunTer As Double
        Dim varCedimLunTer As Double

        tipoprv = PL9_ver(ipm).pm_prv_tip
        indprv = PL9_ver(ipm).pm_prv_ind

        Dim CdgMdl As New MideVan.ProGeo.ModCedoGran

        If Not ImpostaCedogran(CdgMdl, ipm, icas, Nor, tipoprv, indprv, bas, lun) Then Return False

        If Not CdgMdl.Calcola(msg.ErrAscoltatoreEsteso) Then Return False

        ' SPT data are read with the Burland method and CPT data with the Schmertmann method, both
        ' at result index 0. For any other test type, cedim is left as the caller passed it and
        ' cedimlt becomes 0.
        Select Case tipoprv
            Case tipo_prova.SPT
                cedim = CdgMdl.Risultati.CedimentoImm(MideVan.ProGeo.ModCedoGran.ModMetodo.Burland, 0)
                CdgMdl.Risultati.CedimentoLunTer(MideVan.ProGeo.ModCedoGran.ModMetodo.Burland, 0, cedimLunTer, varCedimLunTer)
            Case tipo_prova.CPT
                cedim = CdgMdl.Risultati.CedimentoImm(MideVan.ProGeo.ModCedoGran.ModMetodo.Schmertmann, 0)
                CdgMdl.Risultati.CedimentoLunTer(MideVan.ProGeo.ModCedoGran.ModMetodo.Schmertmann, 0, cedimLunTer, varCedimLunTer)
        End Select

        cedimlt = cedimLunTer
        ' The interpolation flag asks the Burland results for SPT and the Schmertmann results in
        ' every other case.
        interp = CdgMdl.Risultati.CedDatiInterpolati(If(tipoprv = tipo_prova.SPT, MideVan.ProGeo.ModCedoGran.ModMetodo.Burland, MideVan.ProGeo.ModCedoGran.ModMetodo.Schmertmann))

        Return True

    End Function

    ''' <summary>
    ''' Sliding check at the footing base: design shear against soil resistance. The soil type,
    ''' friction angle and su come from PL9_ver(ipm). It returns False when the soil type is neither
    ''' cohesive nor non-cohesive.
    ''' </summary>
    Public Function VerificaScorrimento(ByVal ipm As Integer, _
                                       ByVal Norm_tr As Double, _
                                       ByVal Tagx As Double, ByVal Tagy As Double, _
                                       ByRef scor_area As Double, ByRef scor_attr As Double, _
                                       ByRef scor_su As Double, ByRef scor_V As Double, _
                                       ByRef scor_Vr As Double, ByRef scor_fs As Double, _
                                       ByVal msg As MideVan.IMsgEsecuzione, ByVal tc As tipo_cas) As Boolean

        Dim tipo_plinto As tipo_plinto
        Dim ip As Integer
        Dim Vsd As Double

        tipo_plinto = PL1_tipo_plinto(ipm)
        ip = PL1_puntat_plinto(ipm)

        scor_area = 0
        scor_attr = 0
        scor_V = 0
        scor_Vr = 0
        scor_fs = 0

        Select Case tipo_plinto
            Case tipo_plinto.quadrato
                ' The contact area uses the footing sides only, without the lean concrete layer. A
                ' square footing is A squared.
                scor_area = PL1_pl_quad_A(ip) ^ 2
            Case tipo_plinto.rettangolare
                scor_area = PL1_pl_rett_A(ip) * PL1_pl_rett_B(ip)
        End Select

        ' The design shear is the larger of the two horizontal components, not their vector sum.
        Vsd = Math.Max(Math.Abs(Tagx), Math.Abs(Tagy))
        scor_attr = PL9_ver(ipm).pm_fi
        scor_su = PL9_ver(ipm).pm_su

        ' Material factors divide tan(phi) and su. For example, phi = 30° with a factor of 1.25
        ' gives atan(0.577/1.25) ≈ 24.8°. The DM branch applies no factor. Under NTC approach 1,
        ' case types other than SLU and SLU_GEO also stay unfactored.
        If PL5_DM_ok Then
            'NULLA
        ElseIf PL5_EC_ok Then
            scor_attr = Math.Atan(Math.Tan((scor_attr * Math.PI) / 180) / PL5_gammafi) * 180 / Math.PI
            scor_su = scor_su / PL5_gammaCu
        ElseIf PL5_NTC_ok Then
            If PL5_NTC_appro = ApprocciNTC.approccio1 Then
                If tc = tipo_cas.SLU Then
                    scor_attr = Math.Atan(Math.Tan((scor_attr * Math.PI) / 180) / PL5_NTC_M1_phi) * 180 / Math.PI
                    scor_su = scor_su / PL5_NTC_M1_su
                ElseIf tc = tipo_cas.SLU_GEO Then
                    scor_attr = Math.Atan(Math.Tan((scor_attr * Math.PI) / 180) / PL5_NTC_M2_phi) * 180 / Math.PI
                    scor_su = scor_su / PL5_NTC_M2_su
                End If
            ElseIf PL5_NTC_appro = ApprocciNTC.approccio2 Then
                scor_attr = Math.Atan(Math.Tan((scor_attr * Math.PI) / 180) / PL5_NTC_M1_phi) * 180 / Math.PI
                scor_su = scor_su / PL5_NTC_M1_su
            End If
        End If

        scor_V = Vsd

        ' Non-cohesive soil resists with N·tan(phi'). Cohesive soil resists with su over the whole
        ' contact area.
        If PL9_ver(ipm).pm_tr_tipo = tipo_terreno.non_coesivo Then
            scor_Vr = Norm_tr * Math.Tan((Math.PI * scor_attr) / 180)
        ElseIf PL9_ver(ipm).pm_tr_tipo = tipo_terreno.coesivo Then
            scor_Vr = scor_su * scor_area
        Else
            Return False
        End If

        ' A resistance factor is then applied, chosen by the same code and approach rules as the
        ' material factors.
        If PL5_EC_ok Then
            scor_Vr = scor_Vr / PL5_gammaRv
        ElseIf PL5_NTC_ok Then
            If PL5_NTC_appro = ApprocciNTC.approccio1 Then
                If tc = tipo_cas.SLU Then
                    scor_Vr = scor_Vr / PL5_NTC_R1_h
                ElseIf tc = tipo_cas.SLU_GEO Then
                    scor_Vr = scor_Vr / PL5_NTC_R2_h
                End If
            ElseIf PL5_NTC_appro = ApprocciNTC.approccio2 Then
                scor_Vr = scor_Vr / PL5_NTC_R3_h
            End If
        End If

        ' With zero shear, Double division gives Infinity, or NaN if the resistance is also zero.
        scor_fs = scor_Vr / scor_V

        Return True

    End Function

    'Inserimento dei valori di sollecitazione e delle caratteristiche dei pali e del terreno
    Public Function ImpostaPalisol(ByVal ps As MideVan.ProGeo.ModPaliSol, ByVal ipm As Integer, ByVal Nor As Double, _
    ByVal Momx As Double, ByVal Momy As Double, ByVal Tagx As Double, ByVal Tagy As Double) As Boolean

        ' Several locals are declared but never read; lung is read from the footing table but the
        ' pile length sent to the model comes from the pile class table.
        Dim ip As Integer
        Dim np As Integer
        Dim cp As Integer
        Dim cern As Boolean
        Dim beta As Double
        Dim teta As Double
        Dim X0 As Double
        Dim Y0 As Double
        Dim Z0 As Double
        Dim Z1 As Double
        Dim Z2 As Double
        Dim numpal As Integer
        Dim tipoplinto As tipo_plinto
        Dim lung As Double
        Dim xcentro As Double
        Dim ycentro As Double

        ip = PL1_puntat_plinto(ipm)

        tipoplinto = PL1_tipo_plinto(ipm)
        Select Case tipoplinto
            Case tipo_plinto.quadrato
                numpal = PL10_quad_num_paliplinto(ip)
                ' The cap centre uses the same d/e offset formula as CalcolAreaRidottaCP.
                xcentro = 0.5 * PL1_pl_quad_B(ip) - PL1_pl_quad_d(ip)
                ycentro = 0.5 * PL1_pl_quad_A(ip) - PL1_pl_quad_e(ip)
            Case tipo_plinto.rettangolare
                numpal = PL10_rett_num_paliplinto(ip)
                xcentro = 0.5 * PL1_pl_rett_B(ip) - PL1_pl_rett_d(ip)
                ycentro = 0.5 * PL1_pl_rett_A(ip) - PL1_pl_rett_e(ip)
        End Select

        'Il controllo per ogni singolo dato ripotarebbe continui alert!
        ps.Dati.ControllaOgniDatoInserito = False

        'Numero di pali
        ps.Dati.PalNumero = numpal


        ' Each pile's position, inclination angles and hinge flag come from the footing's pile
        ' table. np points to a pile class that supplies diameter and length.
        For cp = 0 To numpal - 1

            'A parte la lunghezza, la altre caratteristiche dei pali sono lette dal singolo plinto
            Select Case tipoplinto
                Case tipo_plinto.quadrato
                    lung = PL10_quad_lung_palo(ip, cp)
                    np = PL10_quad_puntat_palo(ip, cp)
                    X0 = PL10_quad_x_palo(ip, cp)
                    Y0 = PL10_quad_y_palo(ip, cp)
                    beta = PL10_quad_beta_palo(ip, cp)
                    teta = PL10_quad_teta_palo(ip, cp)
                    cern = PL10_quad_cern_palo(ip, cp)
                    ' The pile head elevation depends only on the footing. Z1 is therefore the
                    ' same for every pile, and with zero piles it stays 0.
                    If PL1_pl_quad_magrS(ip) Then
                        Z1 = PL1_z_plinto(ipm) - PL1_pl_quad_magrS_spess(ip)
                    Else
                        Z1 = PL1_z_plinto(ipm)
                    End If
                Case tipo_plinto.rettangolare
                    lung = PL10_rett_lung_palo(ip, cp)
                    np = PL10_rett_puntat_palo(ip, cp)
                    X0 = PL10_rett_x_palo(ip, cp)
                    Y0 = PL10_rett_y_palo(ip, cp)
                    beta = PL10_rett_beta_palo(ip, cp)
                    teta = PL10_rett_teta_palo(ip, cp)
                    cern = PL10_rett_cern_palo(ip, cp)
                    If PL1_pl_rett_magrS(ip) Then
                        Z1 = PL1_z_plinto(ipm) - PL1_pl_rett_magrS_spess(ip)
                    Else
                        Z1 = PL1_z_plinto(ipm)
                    End If
            End Select

            ps.Dati.PalDiametro(cp) = PL10_pal_cls_diam(np)
            ps.Dati.PalLunghezza(cp) = PL10_pal_cls_lung(np)
            ps.Dati.PalX0(cp) = X0
            ps.Dati.PalY0(cp) = Y0
            ps.Dati.PalZ0(cp) = Z1
            ps.Dati.PalBeta(cp) = beta
            ps.Dati.PalTeta(cp) = teta
            ps.Dati.PalIncernierato(cp) = cern

            'Parametri costanti
            ps.Dati.PalCoeffPoisson(cp) = 0.15
            ' The Poisson ratio and elastic modulus are the same fixed values for every pile.
            ps.Dati.PalModEl(cp) = 250000

        Next

        'Coordinate del centro del plinto
        ps.Dati.SolX0 = xcentro
        ps.Dati.SolY0 = ycentro
        ' The cap load point is placed at the pile head elevation left by the loop.
        ps.Dati.SolZ0 = Z1

        ' ImpostaPalisolSoll overwrites the load list with a single set built from the given
        ' forces.
        ImpostaPalisolSoll(ps, Nor, Momx, Momy, Tagx, Tagy)

        'Parametri costanti
        ps.Dati.TerCoeffPoisson = 0.15
        ps.Dati.TerDeltaModG = 0
        ps.Dati.TerModG = 200


        ' Per-value checking is switched back on only after all data are in, so the model is never
        ' checked half-filled.
        ps.Dati.ControllaOgniDatoInserito = True

        Return True

    End Function

    ''' <summary>
    ''' Sets exactly one load set at index 0. The axial force is stored negated, so positive Nor
    ''' becomes a negative SolNz.
    ''' </summary>
    Public Function ImpostaPalisolSoll(ByVal ps As MideVan.ProGeo.ModPaliSol, ByVal Nor As Double, _
     ByVal Momx As Double, ByVal Momy As Double, ByVal Tagx As Double, ByVal Tagy As Double) As Boolean

        'Dato il plinto, numero delle quintette delle Sollecitazioni
        ps.Dati.SolNumero = 1

        'quintette delle Sollecitazioni
        ps.Dati.SolNz(0) = -Nor
        ps.Dati.SolMx(0) = Momx
        ps.Dati.SolMy(0) = Momy
        ps.Dati.SolTx(0) = Tagx
        ps.Dati.SolTy(0) = Tagy

    End Function

    ''' <summary>
    ''' Loads every combination of every load case into one flat list. SolNumero comes from
    ''' NumeroQuintettiTotale, which must equal the sum of PL2_cascar_numQuint, or the j index runs
    ''' past the list.
    ''' </summary>
    Public Function ImpostaPalisolSollTutte(ByVal ps As MideVan.ProGeo.ModPaliSol, ByVal ipm As Integer) As Boolean

        Dim i, j, k As Integer
        Dim Nor As Double
        Dim Momx As Double
        Dim Momy As Double
        Dim Tagx As Double
        Dim Tagy As Double

        'Dato il plinto, numero delle quintette delle Sollecitazioni
        ps.Dati.SolNumero = NumeroQuintettiTotale()

        'quintette delle Sollecitazioni
        j = 0
        For i = 0 To PL2_cascar_num - 1
            For k = 0 To PL2_cascar_numQuint(i) - 1
                ' SollTotali fills the five force values for case i and combination k on footing
                ' ipm. Each set is named after its load case name and type.
                SollTotali(i, k, ipm, 3, Nor, Momx, Momy, Tagx, Tagy)
                ps.Dati.SolNome(j) = PL2_cascar_nome(i) & " - " & PL2_cascar_tipo(i).ToString
                ps.Dati.SolNz(j) = -Nor
                ps.Dati.SolMx(j) = Momx
                ps.Dati.SolMy(j) = Momy
                ps.Dati.SolTx(j) = Tagx
                ps.Dati.SolTy(j) = Tagy
                j = j + 1
            Next
        Next
    End Function

    ''' <summary>
    ''' Stops without a message when no footing in the whole project is on piles. The check scans
    ''' all PL1_n_plinti footings, not only the ipm list.
    ''' </summary>
    Public Sub LanciaIsPali(ByVal ipm() As Integer)

        Dim percors As String
        Dim pp As Boolean
        Dim i As Integer

        pp = False
        For i = 0 To PL1_n_plinti - 1
            If PuntoMagliaSuPali(i) Then pp = True
            ' The flag stays True once set, so the scan ends at the first footing on piles.
            If pp Then Exit For
        Next

        If Not pp Then Exit Sub

        'Path dell'oggetto da passare al programma
        percors = g_dp.DirProgra & "\" & "is_pali_pt.tmp"

        'Metodo che salva e apre il file
        Try
            ' An export failure shows the error and returns, so the external program is never
            ' started with a stale or missing file.
            EspInPaliDati(percors, ipm)
        Catch ex As Exception
            'Errore se esportiamo solo i plinti e non anche i pali
            MessageBox.Show("Impossibile salvare il file " & percors & "." + vbNewLine + ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'Metodo che apre IS_pali col file
        g_dp.AvviaModuloProtetto("IS_Pali.exe", MideVan03.Chiave.IndiceModulo.ISPali, "is_pali_pt.tmp")

    End Sub

    ''' <summary>
    ''' Same flow as LanciaIsPali, but the exchange file is is_palificate_pt.tmp. When no footing on
    ''' piles exists, it tells the user instead of returning silently.
    ''' </summary>
    Public Sub LanciaIsPalificate(ByVal ipm() As Integer)

        Dim percors As String
        Dim pp As Boolean
        Dim i As Integer

        pp = False
        For i = 0 To PL1_n_plinti - 1
            If PuntoMagliaSuPali(i) Then
                pp = True
                Exit For
            End If
        Next

        If Not pp Then
            MessageBox.Show("Occorre selezionare almeno un plinto su pali!", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Path dell'oggetto da passare al programma
        percors = g_dp.DirProgra & "\" & "is_palificate_pt.tmp"

        'Metodo che salva e apre il file
        Try
            ' The ipm array chooses which footings EspInPalificate writes; the check above only
            ' ensures at least one piled footing exists.
            EspInPalificate(percors, ipm)
        Catch ex As Exception
            'Errore se esportiamo solo i plinti e non anche i pali
            MessageBox.Show("Impossibile salvare il file " & percors & "." + vbNewLine + ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'Metodo che apre IS_pali col file
        g_dp.AvviaModuloProtetto("IS_Palificate.exe", MideVan03.Chiave.IndiceModulo.ISPali, "is_palificate_pt.tmp")

    End Sub

End Module

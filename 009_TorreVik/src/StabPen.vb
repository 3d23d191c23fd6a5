' Builds and runs a limit-equilibrium slope stability analysis by slices for one load case, using
' the project data held in module-level arrays. ImpostaDatiPendio turns the wall polygon, terrain
' strata, extra zones, water table, surcharges, structural loads, anchors, piles and the grid of
' trial centres into one GeoStabilitaPendioStrisce object, dividing soil strengths by the case's
' coefficients and giving each load its static and seismic partial factors. CalcolaStabilitaPendio
' resets the RIS_Sp_* results for the case, builds that object, runs Fellenius and/or Bishop,
' divides each factor of safety by the normative resistance factor, and keeps the minimum per
' centre plus the geometry of the overall critical surface. Project geometry, material data and
' anchor pull-out results must already be filled in before either routine runs.
Imports MideVan

Namespace TorreVik
Module StabPen

    ''' <summary>
    ''' Returns an analysis object that is fully populated but not yet solved; sismatt decides
    ''' whether kh and kv are applied, and every coefficient is read at index icas.
    ''' </summary>
    Friend Function ImpostaDatiPendio(ByVal icas As Integer, ByVal sismatt As Boolean) As GeoStabilitaPendioStrisce

        Dim f1 As Double = CAS1_cM_pp(icas)
        Dim f2 As Double = CAS1_cM_terC(icas)
        Dim f3 As Double = CAS1_cM_fldC(icas)

        'coeff. normativi
        Dim coe_1 As Double, coe_2 As Double, coe_3 As Double, coe_4 As Double
        ' Judged by how they are used below, coe_1 divides drained cohesion, coe_2 divides
        ' tan(phi), coe_4 divides undrained strength and coe_3 divides rock compressive strength.
        ImpostaDatiSpinteCoefTerreno(icas, coe_1, coe_2, coe_4, coe_3)

        'Creo analisi stabilita' pendio con Bishop
        Dim sp As New GeoStabilitaPendioStrisce

        'Azioni sismiche
        sp.Azioni.CoefficienteTerrenoStatico = f2
        sp.Azioni.CoefficienteTerrenoSismico = 1
        sp.Azioni.CoefficienteFaldaStatico = f3
        sp.Azioni.CoefficienteFaldaSismico = 1
        sp.Azioni.SismaAttivo = sismatt
        If sp.Azioni.SismaAttivo Then
            sp.Azioni.SismaKh = SSm1_kh_sg
            ' The case flag only sets the sign of kv: 0 gives a positive value and 1 a negative
            ' one. Any other value leaves SismaKv as it was on the new object.
            If CAS1_Ssm_SI_sg(icas) = 0 Then
                sp.Azioni.SismaKv = Math.Abs(SSm1_kv_sg)
            ElseIf CAS1_Ssm_SI_sg(icas) = 1 Then
                sp.Azioni.SismaKv = -Math.Abs(SSm1_kv_sg)
            End If
        End If

        'Creo centri maglia per le superfici di scivolamento
        Dim i As Integer
        Dim ii As Integer
        ' Each stored centre becomes one grid node. The starting radius, radius step and step
        ' count set below are the same for every centre.
        For i = 0 To STB1_Ctr_num - 1 Step 1
            sp.SuperficiScivolamento.MagliaCentri.AggiungiCentro(New G2dPunto(STB1_Ctr_x(i), STB1_Ctr_z(i)))
        Next
        sp.SuperficiScivolamento.MagliaCentri.RaggioIniziale = STB1_Ctr_rg_ini
        sp.SuperficiScivolamento.MagliaCentri.IncrementoRaggi = STB1_Ctr_rg_pas
        sp.SuperficiScivolamento.MagliaCentri.NumeroPassi = STB1_Ctr_rg_num

        'Esclusione del profilo dalle superfici di scorrimento
        Dim i1 As Integer
        Dim i2 As Integer
        ' Consecutive vertex pairs of the wall profiles become forbidden segments, so trial
        ' surfaces are kept from cutting through the wall. Stopping at NumVertici - 2 keeps i1 + 1
        ' in range, and a profile with fewer than two vertices adds nothing.
        For i1 = 0 To poldb_prfMi_muro.NumVertici - 2
            sp.SuperficiScivolamento.VincoliSuperfici.AggiungiSegmentoVietato(poldb_prfMi_muro.Vertice(i1), poldb_prfMi_muro.Vertice(i1 + 1))
        Next
        For i2 = 0 To poldb_prfVi_muro.NumVertici - 2
            sp.SuperficiScivolamento.VincoliSuperfici.AggiungiSegmentoVietato(poldb_prfVi_muro.Vertice(i2), poldb_prfVi_muro.Vertice(i2 + 1))
        Next
        'Dente
        If ESG1_dent_si Then
            ' The key is added as a vertical forbidden segment that starts at the point stored at
            ' index (2, 0) and runs down by its height.
            Dim p As New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0))
            sp.SuperficiScivolamento.VincoliSuperfici.AggiungiSegmentoVietato(p, p.Traslato(0, -ESG1_dent_alt))
        End If

        'Creo lo strato con il muro e aggiungo
        Dim sm As New GeoStabilitaPendioStrisce.DatiStrato
        ' The wall body enters as a stratum with fixed strength (Coe 100, Fi 30) that no case
        ' coefficient reduces. Its unit weight depends only on the wall type: the stone value for
        ' the two masonry types and the concrete value for any other type.
        sm.Coe = 100
        sm.Fi = 30
        If ESG1_tipo = Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
            If NOR_nor = NormativaUsata.EC Then
                sm.Gd = MAT1_EC_pie_gamma
                sm.Gt = MAT1_EC_pie_gamma
            Else
                sm.Gd = MAT1_EC_pie_gamma
                sm.Gt = MAT1_EC_pie_gamma
            End If
        Else
            If NOR_nor = NormativaUsata.EC Then
                sm.Gd = MAT1_NTC_cls_gamma
                sm.Gt = MAT1_NTC_cls_gamma
            Else
                sm.Gd = MAT1_NTC_cls_gamma
                sm.Gt = MAT1_NTC_cls_gamma
            End If
        End If
        sm.PoligonoStrato = poldb_muro
        sp.AggiungiStrato(sm)

        'aggiungo Falda
        If TRF1_fld_si Then
            Dim fld As New GeoStabilitaPendioStrisce.DatiFalda
            fld.Attiva = True
            ' The counterclockwise orientation is set on the Clone, not on poldb_falda itself.
            fld.PoligonoFalda = poldb_falda.Clone
            fld.PoligonoFalda.Antiorario = True
            fld.Gw = TRF1_fld_g_w
            sp.AggiungiFalda(fld)
        End If

        'Aggiungo Strati
        Dim j As Integer
        Dim ds As GeoStabilitaPendioStrisce.DatiStrato
        ' Stratum i may be split into poldb_str_n(i) polygons, stored at (j, i). Polygons that are
        ' Nothing or have fewer than three vertices are skipped. The material is found through
        ' TRF1_str_punter(i).
        For i = 0 To TRF1_str_num - 1 Step 1
            For j = 0 To poldb_str_n(i) - 1 Step 1
                ds = New GeoStabilitaPendioStrisce.DatiStrato()
                If (poldb_str(j, i) Is Nothing = False AndAlso poldb_str(j, i).NumVertici >= 3) Then
                    ds.PoligonoStrato = poldb_str(j, i).Clone
                    ds.PoligonoStrato.Antiorario = True
                    ds.Gd = TRF1_ter_g_d(TRF1_str_punter(i))
                    ds.Gt = TRF1_ter_g_s(TRF1_str_punter(i))
                    ds.Coe = 0
                    ds.Fi = 0
                    ' Strength starts at zero and is then chosen by material type. Phi is scaled
                    ' by FEM_temp_AttrSG, its tangent is divided by coe_2, and the result goes
                    ' back to degrees. Example: phi 30, factor 1, coe_2 1.25 gives tan 0.5774 /
                    ' 1.25 = 0.4619, so Fi is about 24.8; cohesion 20 with coe_1 1.25 gives Coe
                    ' 16.
                    Select Case TRF1_ter_tipo(TRF1_str_punter(i))
                        ' A cohesive soil uses drained c' and phi' when the cohesion flag is set,
                        ' otherwise undrained su with Fi 0. If neither flag is set, the zeros
                        ' assigned above stay.
                        Case Tipo_Ter.coesivo
                            If TRF1_ter_coe_si(TRF1_str_punter(i)) Then
                                ds.Coe = TRF1_ter_coe(TRF1_str_punter(i)) / coe_1
                                ds.Fi = Math.Atan(Math.Tan(TRF1_ter_phi(TRF1_str_punter(i)) * FEM_temp_AttrSG * Math.PI / 180) / coe_2) * 180 / Math.PI
                            ElseIf TRF1_ter_su_si(TRF1_str_punter(i)) Then
                                ds.Coe = TRF1_ter_su(TRF1_str_punter(i)) * FEM_temp_AttrSG / coe_4
                                ds.Fi = 0
                            End If
                        ' A rock uses half its compressive strength as cohesion; for example qu
                        ' 2000 with coe_3 1 gives Coe 1000 and Fi 0. Failing that it falls back to
                        ' c' and phi', and with no flag it keeps zero strength.
                        Case Tipo_Ter.roccia
                            If TRF1_ter_qu_si(TRF1_str_punter(i)) Then
                                ds.Coe = 0.5 * TRF1_ter_qu(TRF1_str_punter(i)) / coe_3
                                ds.Fi = 0
                            ElseIf TRF1_ter_coe_si(TRF1_str_punter(i)) Then
                                ds.Coe = TRF1_ter_coe(TRF1_str_punter(i)) / coe_1
                                ds.Fi = Math.Atan(Math.Tan(TRF1_ter_phi(TRF1_str_punter(i)) * FEM_temp_AttrSG * Math.PI / 180) / coe_2) * 180 / Math.PI
                            End If
                        ' Every other soil type always uses the drained pair, with no flag
                        ' checked.
                        Case Else
                            ds.Fi = Math.Atan(Math.Tan(TRF1_ter_phi(TRF1_str_punter(i)) * FEM_temp_AttrSG * Math.PI / 180) / coe_2) * 180 / Math.PI
                            ds.Coe = TRF1_ter_coe(TRF1_str_punter(i)) / coe_1
                    End Select
                    sp.AggiungiStrato(ds)
                End If
            Next
        Next
        ' Zone 1 is added only if both p0-p1 and p1-p2 are longer than 0.01, so a zone whose
        ' defining points coincide is ignored. Its polygons are filtered like the strata and all
        ' share one material, TRF1_zona1_punter, reduced by the same rules.
        If TRF1_zona1_si Then
            If G2d.DistanzaPuntoPunto(TRF1_zona1_p0, TRF1_zona1_p1) > 0.01 AndAlso G2d.DistanzaPuntoPunto(TRF1_zona1_p1, TRF1_zona1_p2) > 0.01 Then
                Dim ds1 As GeoStabilitaPendioStrisce.DatiStrato
                For i = 0 To poldb_zona1_n - 1 Step 1
                    ds1 = New GeoStabilitaPendioStrisce.DatiStrato
                    If (poldb_zona1(i) Is Nothing = False AndAlso poldb_zona1(i).NumVertici >= 3) Then
                        ds1.PoligonoStrato = poldb_zona1(i).Clone
                        ds1.PoligonoStrato.Antiorario = True
                        ds1.Gd = TRF1_ter_g_d(TRF1_zona1_punter)
                        ds1.Gt = TRF1_ter_g_s(TRF1_zona1_punter)
                        ds1.Coe = 0
                        ds1.Fi = 0
                        Select Case TRF1_ter_tipo(TRF1_zona1_punter)
                            Case Tipo_Ter.coesivo
                                If TRF1_ter_coe_si(TRF1_zona1_punter) Then
                                    ds1.Coe = TRF1_ter_coe(TRF1_zona1_punter) / coe_1
                                    ds1.Fi = Math.Atan(Math.Tan(TRF1_ter_phi(TRF1_zona1_punter) * FEM_temp_AttrSG * Math.PI / 180) / coe_2) * 180 / Math.PI
                                ElseIf TRF1_ter_su_si(TRF1_zona1_punter) Then
                                    ds1.Coe = TRF1_ter_su(TRF1_zona1_punter) * FEM_temp_AttrSG / coe_4
                                    ds1.Fi = 0
                                End If
                            Case Tipo_Ter.roccia
                                If TRF1_ter_qu_si(TRF1_zona1_punter) Then
                                    ds1.Coe = 0.5 * TRF1_ter_qu(TRF1_zona1_punter) / coe_3
                                    ds1.Fi = 0
                                ElseIf TRF1_ter_coe_si(TRF1_zona1_punter) Then
                                    ds1.Coe = TRF1_ter_coe(TRF1_zona1_punter) / coe_1
                                    ds1.Fi = Math.Atan(Math.Tan(TRF1_ter_phi(TRF1_zona1_punter) * FEM_temp_AttrSG * Math.PI / 180) / coe_2) * 180 / Math.PI
                                End If
                            Case Else
                                ds1.Fi = Math.Atan(Math.Tan(TRF1_ter_phi(TRF1_zona1_punter) * FEM_temp_AttrSG * Math.PI / 180) / coe_2) * 180 / Math.PI
                                ds1.Coe = TRF1_ter_coe(TRF1_zona1_punter) / coe_1
                        End Select
                        sp.AggiungiStrato(ds1)
                    End If
                Next
            End If
        End If
        ' Zone 2 follows the same distance test, polygon filter and strength rules, using
        ' TRF1_zona2_punter.
        If TRF1_zona2_si Then
            If G2d.DistanzaPuntoPunto(TRF1_zona2_p0, TRF1_zona2_p1) > 0.01 AndAlso G2d.DistanzaPuntoPunto(TRF1_zona2_p1, TRF1_zona2_p2) > 0.01 Then
                Dim ds2 As GeoStabilitaPendioStrisce.DatiStrato
                For i = 0 To poldb_zona2_n - 1 Step 1
                    ds2 = New GeoStabilitaPendioStrisce.DatiStrato
                    If (poldb_zona2(i) Is Nothing = False AndAlso poldb_zona2(i).NumVertici >= 3) Then
                        ds2.PoligonoStrato = poldb_zona2(i).Clone
                        ds2.PoligonoStrato.Antiorario = True
                        ds2.Gd = TRF1_ter_g_d(TRF1_zona2_punter)
                        ds2.Gt = TRF1_ter_g_s(TRF1_zona2_punter)
                        ds2.Coe = 0
                        ds2.Fi = 0
                        Select Case TRF1_ter_tipo(TRF1_zona2_punter)
                            Case Tipo_Ter.coesivo
                                If TRF1_ter_coe_si(TRF1_zona2_punter) Then
                                    ds2.Coe = TRF1_ter_coe(TRF1_zona2_punter) / coe_1
                                    ds2.Fi = Math.Atan(Math.Tan(TRF1_ter_phi(TRF1_zona2_punter) * FEM_temp_AttrSG * Math.PI / 180) / coe_2) * 180 / Math.PI
                                ElseIf TRF1_ter_su_si(TRF1_zona2_punter) Then
                                    ds2.Coe = TRF1_ter_su(TRF1_zona2_punter) * FEM_temp_AttrSG / coe_4
                                    ds2.Fi = 0
                                End If
                            Case Tipo_Ter.roccia
                                If TRF1_ter_qu_si(TRF1_zona2_punter) Then
                                    ds2.Coe = 0.5 * TRF1_ter_qu(TRF1_zona2_punter) / coe_3
                                    ds2.Fi = 0
                                ElseIf TRF1_ter_coe_si(TRF1_zona2_punter) Then
                                    ds2.Coe = TRF1_ter_coe(TRF1_zona2_punter) / coe_1
                                    ds2.Fi = Math.Atan(Math.Tan(TRF1_ter_phi(TRF1_zona2_punter) * FEM_temp_AttrSG * Math.PI / 180) / coe_2) * 180 / Math.PI
                                End If
                            Case Else
                                ds2.Fi = Math.Atan(Math.Tan(TRF1_ter_phi(TRF1_zona2_punter) * FEM_temp_AttrSG * Math.PI / 180) / coe_2) * 180 / Math.PI
                                ds2.Coe = TRF1_ter_coe(TRF1_zona2_punter) / coe_1
                        End Select
                        sp.AggiungiStrato(ds2)
                    End If
                Next
            End If
        End If

        'Aggiungo Carichi
        'NAs
        If CAR1_Tnas_si Then
            Dim k As Integer
            Dim v1 As G2dVettore
            Dim v2 As G2dVettore
            Dim num As Integer
            ' v1 and v2 are the downward intensities at the start and end of load k. A rectangular
            ' load repeats the start intensity at the end; otherwise it runs linearly to int1.
            For k = 0 To CAR1_Tnas_num - 1 Step 1
                v1 = New G2dVettore(0, -CAR1_Tnas_int0(k))
                v2 = New G2dVettore
                v2.u = 0
                If CAR1_Tnas_rett(k) Then
                    v2.v = -CAR1_Tnas_int0(k)
                Else
                    v2.v = -CAR1_Tnas_int1(k)
                End If
                num = 0
                ' With z type 0 and prz 0, the load sits on the ground profile. A vertical line
                ' through xi is intersected with poldb_prfM, and the load is laid horizontally
                ' from that point over xf - xi. If nothing is hit, it uses the y of the profile's
                ' first vertex.
                If CAR1_Tnas_z_tipo(k) = 0 Then
                    If CAR1_Tnas_prz(k) = 0 Then

                        Dim ip As New G2dInsPunti
                        poldb_prfM.Interseca(New G2dPunto(CAR1_Tnas_xi(k), 0), G2dVettore.VersoreJy, ip, False)
                        Dim p1 As New G2dPunto(CAR1_Tnas_xi(k), poldb_prfM.Vertice(0).y)
                        If (ip.Numero > 0) Then
                            ' After sorting by y then x, the first intersection is taken as the
                            ' start point.
                            ip.OrdinaYCresXCres()
                            p1 = ip.Punto(0)
                        End If
                        sp.AggiungiCaricoDistribuito(p1, v1, p1.Traslato(CAR1_Tnas_xf(k) - CAR1_Tnas_xi(k), 0), v2)
                        num = 1
                    Else
                        ' This overload places the load by x only and returns how many distributed
                        ' loads it created. That count drives the coefficient loop below.
                        num = sp.AggiungiCaricoDistribuito(CAR1_Tnas_xi(k), v1, CAR1_Tnas_xf(k), v2)
                    End If
                Else
                    Dim p1 As New G2dPunto(CAR1_Tnas_xi(k), CAR1_Tnas_z(k))
                    Dim p2 As New G2dPunto(CAR1_Tnas_xf(k), CAR1_Tnas_z(k))
                    sp.AggiungiCaricoDistribuito(p1, v1, p2, v2)
                    num = 1
                End If
                'coefficienti parziali
                For ii = 0 To num - 1 Step 1
                    sp.CaricoDistribuito(sp.NumeroCarichiDistribuiti - 1 - ii).CoefficienteStatico = CAS1_C_ter_nas(icas, k)
                    sp.CaricoDistribuito(sp.NumeroCarichiDistribuiti - 1 - ii).CoefficienteSismico = CAS1_C_ter_nas_sism(icas, k)
                Next
            Next
        End If
        'Pun'
        If CAR1_Tpun_si Then
            ' Point loads are placed the same way: on the ground profile at X when z type is 0,
            ' otherwise at the given (X, Z). Their factors go to the entry just appended.
            For i = 0 To CAR1_Tpun_num - 1 Step 1
                Dim v1 As New G2dVettore(0, -CAR1_Tpun_N(i))
                If CAR1_Tpun_z_tipo(i) = 0 Then

                    Dim ip As New G2dInsPunti
                    poldb_prfM.Interseca(New G2dPunto(CAR1_Tpun_X(i), 0), G2dVettore.VersoreJy, ip, False)
                    Dim p1 As New G2dPunto(CAR1_Tpun_X(i), poldb_prfM.Vertice(0).y)
                    If (ip.Numero > 0) Then
                        ip.OrdinaYCresXCres()
                        p1 = ip.Punto(0)
                    End If
                    sp.AggiungiCaricoConcentrato(p1, v1)
                Else
                    Dim pc1 As New G2dPunto(CAR1_Tpun_X(i), CAR1_Tpun_Z(i))
                    sp.AggiungiCaricoConcentrato(pc1, v1)
                End If
                'coeff. parziale
                sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteStatico = CAS1_C_ter_pun(icas, i)
                sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteSismico = CAS1_C_ter_pun_sism(icas, i)
            Next
        End If

        'aggiunge carichi struttura
        If g_dp.ParGlo(0).ParBoolean(9) Then
            If CAR1_Tst_si Then
                ' All three resultant loads act at the midpoint of the first vertices of the two
                ' wall profiles.
                Dim pc1 As G2dPunto = G2d.PuntoMedio(poldb_prfV_muro.Vertice(0), poldb_prfM_muro.Vertice(0), 0.5)
                Dim v3 As G2dVettore
                Dim v4 As G2dVettore
                Dim v5 As G2dVettore
                If CAR1_Tst_1_si Then
                    ' T and N are divided by ESG1_intmod_val, the same value later set as
                    ' ProfonditaCalcolo, and negated, so a positive N acts downward and a positive
                    ' T toward negative x.
                    v3 = New G2dVettore(-CAR1_Tst_T / ESG1_intmod_val, -CAR1_Tst_N / ESG1_intmod_val)
                    sp.AggiungiCaricoConcentrato(pc1, v3)
                    'coeff. parziale
                    sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteStatico = CAS1_C_str_T(icas)
                    sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteSismico = CAS1_C_str_T_sism(icas)
                End If
                If CAR1_Tst_2_si Then
                    v4 = New G2dVettore(-CAR1_Tst_2_T / ESG1_intmod_val, -CAR1_Tst_2_N / ESG1_intmod_val)
                    sp.AggiungiCaricoConcentrato(pc1, v4)
                    'coeff. parziale
                    sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteStatico = CAS1_C_str_2_T(icas)
                    sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteSismico = CAS1_C_str_2_T_sism(icas)
                End If
                If CAR1_Tst_3_si Then
                    v5 = New G2dVettore(-CAR1_Tst_3_T / ESG1_intmod_val, -CAR1_Tst_3_N / ESG1_intmod_val)
                    sp.AggiungiCaricoConcentrato(pc1, v5)
                    'coeff. parziale
                    sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteStatico = CAS1_C_str_3_T(icas)
                    sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteSismico = CAS1_C_str_3_T_sism(icas)
                End If
            End If
            'Pun'
            If CAR1_Spun_si Then
                Dim pp As G2dPunto
                Dim v6 As G2dVettore
                For j = 0 To CAR1_Spun_num - 1 Step 1
                    ' Each structural point load gets its position from
                    ' CalcolaPuntoCaricoPuntualeStruttura and is scaled and signed like the
                    ' resultants above.
                    pp = CalcolaPuntoCaricoPuntualeStruttura(j)
                    v6 = New G2dVettore(-CAR1_Spun_T(j) / ESG1_intmod_val, -CAR1_Spun_N(j) / ESG1_intmod_val)
                    sp.AggiungiCaricoConcentrato(pp, v6)
                    'coeff. parziale
                    sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteStatico = CAS1_C_str_pun(icas, j)
                    sp.CaricoConcentrato(sp.NumeroCarichiConcentrati - 1).CoefficienteSismico = CAS1_C_str_pun_sism(icas, j)
                Next j
            End If
        End If

        'Aggiungo Tiranti
        If g_dp.ParGlo(0).ParBoolean(12) Then
            If ESG1_tirt_si Then
                Dim k As Integer
                Dim tir As GeoStabilitaPendioStrisce.DatiTirante
                Dim p0 As G2dPunto
                Dim p1 As G2dPunto
                Dim v As G2dVettore
                For k = 0 To ESG1_tirt_num - 1 Step 1
                    tir = New GeoStabilitaPendioStrisce.DatiTirante
                    p0 = New G2dPunto
                    ' The anchor head lies on the wall face at the anchor's elevation, and its x
                    ' comes from CalcolaXprfV.
                    p0.x = CalcolaXprfV(ESG1_tirt_z(k))
                    p0.y = ESG1_tirt_z(k)
                    v = G2dVettore.VersoreIx
                    ' The end point is the head plus a unit x vector stretched to free length plus
                    ' bonded length and rotated by minus the inclination in radians. For example,
                    ' 15 degrees gives a rotation of -0.2618.
                    v.Modulo = ESG1_tirt_Llib(k) + ESG1_tirt_Lsig(k)
                    v.Ruota(-ESG1_tirt_incl(k) * Math.PI / 180)
                    p1 = p0 + v
                    tir.P0 = p0
                    tir.P1 = p1
                    tir.LunghezzaLibera = ESG1_tirt_Llib(k)
                    tir.Interasse = ESG1_tirt_dst_T(k)
                    ' Tensile resistance is the area times the Tmax of the active norm. Pull-out
                    ' resistance is read from RIS_Tir_tma for this case, so that array must
                    ' already be filled for icas.
                    If NOR_nor = NormativaUsata.EC Then
                        tir.ResTrazione = ESG1_tirt_Area(k) * MAT1_EC_tirt_Tmax_usato
                    Else
                        tir.ResTrazione = ESG1_tirt_Area(k) * MAT1_NTC_tirt_Tmax_usato
                    End If
                    tir.ResSfilamento = RIS_Tir_tma(k, icas)
                    sp.AggiungiTirante(tir)
                Next
            End If
        End If

        'Aggiungo Pali
        If g_dp.ParGlo(0).ParBoolean(13) Then
            If ESG1_pali_si Then
                Dim t_pp As Double = 0
                Dim v As G2dVettore
                ' Selector 1 uses at-rest thrust and 2 uses active thrust at the level of point
                ' (2, 0). The horizontal component is spread per unit depth and per pile; for
                ' example, u 300 with depth 2 and 3 piles gives 50. Any other selector, zero piles
                ' or a Nothing result leaves the reaction at 0.
                If g_dp.ParGlo(0).ParIndiceStringa(0) > 0 AndAlso ESG1_pali_num > 0 Then
                    Dim smc As GeoMuroSpintaCuneo = SpinTer.ImpostaDatiSpinte(icas, sismatt)
                    If (smc Is Nothing = False) Then
                        Dim i_ds As GeoMuroSpintaCuneo.DatiSpinta = Nothing
                        If g_dp.ParGlo(0).ParIndiceStringa(0) = 1 Then
                            'condizione statica
                            i_ds = smc.CalcolaSpinta(cp2_cz(2, 0), GeoMuroSpintaCuneo.TipoSpinta.a_riposo, 0)
                        ElseIf g_dp.ParGlo(0).ParIndiceStringa(0) = 2 Then
                            'muro
                            i_ds = smc.CalcolaSpinta(cp2_cz(2, 0), GeoMuroSpintaCuneo.TipoSpinta.attiva, 0)
                        End If
                        If (i_ds Is Nothing = False) Then
                            Dim s_m() As G2dSegmento = SpinTer.SegmentiMensole()
                            v = i_ds.ForzaRisultante(s_m, 0.01)
                            t_pp = v.u
                            t_pp = t_pp / ESG1_intmod_val
                            t_pp = t_pp / ESG1_pali_num
                        End If
                    End If
                End If
                'Pali
                For i = 0 To ESG1_pali_num - 1 Step 1
                    Dim pal As New GeoStabilitaPendioStrisce.DatiPalo
                    Dim p2 As New G2dPunto(0, 0)
                    ' The head x is offset from point (3, 0) by dst_F. p2 then receives the
                    ' intersection of the vertical through that x with the line from point (3, 0)
                    ' to point (2, 0), which puts the head on that line.
                    p2.x = cp2_cx(3, 0) + ESG1_pali_dst_F(i)
                    Dim p1 As New G2dPunto(cp2_cx(3, 0), cp2_cz(3, 0))
                    Dim v1 As G2dVettore = New G2dVettore(p1, New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0)))
                    G2d.IntersecaRette(p2, New G2dVettore(0, 1), New G2dPunto(cp2_cx(3, 0), cp2_cz(3, 0)), v1, p2)
                    Dim p3 As New G2dPunto
                    ' The tip starts at lung straight below the head, and the head-to-tip vector
                    ' is then rotated by minus the inclination in radians.
                    p3 = p2.Traslato(0, -ESG1_pali_lung(i))
                    Dim v3 As New G2dVettore(p2, p3)
                    v3.Ruota((-1 * ESG1_pali_incl(i) * Math.PI) / 180)
                    p3 = p2.Traslato(v3)
                    Dim mdiam As Double
                    ' Micropiles use their bulb diameter, and other piles use the concrete
                    ' diameter.
                    If (ESG1_pali_tipo(i) = Tipo_Palo.micropalo) Then
                        mdiam = ESG1_pali_micro_dB(i)
                    Else
                        mdiam = ESG1_pali_cls_diam(i)
                    End If
                    pal.P0 = p2
                    pal.P1 = p3
                    pal.Interasse = ESG1_pali_dst_P(i)
                    pal.Diametro = mdiam
                    pal.ReazioneStruttura = t_pp
                    sp.AggiungiPalo(pal)
                Next i
            End If
        End If

        'Impostazioni accuratezza calcoli
        sp.PrecisioneDiCalcolo = 0.01
        sp.ArrotondamentoDiCalcolo = 0.1
        sp.ProfonditaCalcolo = ESG1_intmod_val
        sp.LarghezzaMaxStriscia = STB1_Ctr_sd_lm

        'resituisce il risultato
        Return sp

    End Function

    ''' <summary>
    ''' Fills the RIS_Sp_* results for case ic: the minimum reduced factor of safety per grid
    ''' centre, the critical centre index, the method that produced it, and up to 500 points along
    ''' its surface.
    ''' </summary>
    Friend Sub CalcolaStabilitaPendio(ByVal ic As Integer)

        Dim i, j, k, n As Integer
        Dim fs As Double

        'reset
        For i = 0 To STB1_Ctr_num - 1
            ' A value of -1 means no valid result. If the analysis returns Nothing or finds no OK
            ' surface, these reset values (Spencer, zero points) are what remains.
            RIS_Sp_FsCen(ic, i) = -1
        Next
        RIS_Sp_Ic(ic) = -1
        RIS_Sp_Mc(ic) = Geo.MCalPendioEquLimite.Spencer
        RIS_Sp_spnpt(ic) = 0

        'inizizlizzo analisi per la pendio con Bishop
        Dim sp As GeoStabilitaPendioStrisce = ImpostaDatiPendio(ic, CAS1_Ssm_SI(ic))

        'Creo l'analisi' del pendio
        Dim met As Geo.MCalPendioEquLimite()
        ' If neither method flag is set, an empty method array is passed and no factor is read in
        ' the loop below.
        met = {}
        If STB1_Ctr_met_fel <> 0 AndAlso STB1_Ctr_met_bis <> 0 Then
            met = {Geo.MCalPendioEquLimite.Fellenius, Geo.MCalPendioEquLimite.Bishop}
        ElseIf STB1_Ctr_met_fel <> 0 Then
            met = {Geo.MCalPendioEquLimite.Fellenius}
        ElseIf STB1_Ctr_met_bis <> 0 Then
            met = {Geo.MCalPendioEquLimite.Bishop}
        End If
        Dim dp As GeoStabilitaPendioStrisce.DatiAnalisi = sp.CalcolaFattoriSicurezza(met)

        'controllo errori
        If (dp Is Nothing) Then Return

        'leggo risultati
        Dim ip As G2dPunto
        Dim in_fo As GeoStabilitaPendioStrisce.ForzeIncogniteSuperficie
        For i = 0 To dp.NumeroSuperfici - 1
            ' Only surfaces generated from grid centres are read, and OrigineInd1 gives the centre
            ' index k that the per-centre minimum is stored under.
            If dp.DatiPendio.Superficie(i).Origine = GeoStabilitaPendioStrisce.OrigineSuperficie.OrigineCentroMaglia Then
                k = dp.DatiPendio.Superficie(i).OrigineInd1
                For j = 0 To met.Length - 1
                    in_fo = dp.DatiSuperficie(i).ForzeIncognite(met(j))
                    If (in_fo Is Nothing = False AndAlso in_fo.EsitoAnalisi = GeoStabilitaPendioStrisce.EsitoAnalisiSuperficie.OK) Then
                        fs = in_fo.FattoreDiSicurezza
                        'normativa
                        If NOR_nor = NormativaUsata.EC Then
                            Select Case NOR_EC_appro
                                Case ApprocciEC.approccio1
                                    If CAS1_tipo(ic) = tipo_cas.SLU OrElse CAS1_tipo(ic) = tipo_cas.SLU_GEO Then
                                        fs /= NOR_EC_R1_sg
                                    End If
                                Case ApprocciEC.approccio2
                                    If CAS1_tipo(ic) = tipo_cas.SLU Then
                                        fs /= NOR_EC_R2_sg
                                    End If
                                Case ApprocciEC.approccio3
                                    If (CAS1_tipo(ic) = tipo_cas.SLU) Then
                                        fs /= NOR_EC_R3_sg
                                    End If
                            End Select
                        ElseIf CAS1_tipo(ic) = tipo_cas.SLU_GEO Then
                            fs /= NOR_NTC_R2_sg
                        End If
                        ' crit must be computed before the centre minimum is updated. When k is
                        ' already the critical centre, updating first would set the stored value
                        ' equal to fs, so the comparison would miss the improvement.
                        Dim crit As Boolean = (RIS_Sp_Ic(ic) < 0 OrElse RIS_Sp_FsCen(ic, RIS_Sp_Ic(ic)) > fs)
                        If (RIS_Sp_FsCen(ic, k) < 0 OrElse RIS_Sp_FsCen(ic, k) > fs) Then
                            RIS_Sp_FsCen(ic, k) = fs
                        End If
                        If crit Then
                            RIS_Sp_Ic(ic) = k
                            RIS_Sp_Mc(ic) = met(j)
                            ' A surface with s slices has s + 1 points, capped at 500. The start
                            ' point of each slice fills indices 0 to count - 2, and the end point
                            ' of the last stored slice fills the final index; for example, 20
                            ' slices gives 21 points, with slice 19's end at index 20.
                            RIS_Sp_spnpt(ic) = Math.Min(dp.DatiPendio.SuperficieNumeroStrisce(i) + 1, 500)
                            For n = 0 To RIS_Sp_spnpt(ic) - 2
                                ip = dp.DatiPendio.SuperficiePuntoInf0(i, n)
                                RIS_Sp_spcx(ic, n) = ip.x
                                RIS_Sp_spcz(ic, n) = ip.y
                            Next
                            If RIS_Sp_spnpt(ic) > 0 Then
                                ip = dp.DatiPendio.SuperficiePuntoInf1(i, RIS_Sp_spnpt(ic) - 2)
                                RIS_Sp_spcx(ic, RIS_Sp_spnpt(ic) - 1) = ip.x
                                RIS_Sp_spcz(ic, RIS_Sp_spnpt(ic) - 1) = ip.y
                            End If
                        End If
                    End If
                Next
            End If
        Next
    End Sub

End Module
End Namespace

Imports MideVan
Imports MideVan.Geo

Namespace TorreVik
Partial Module Module1_mur

#Region "Esg1 ELEVAZIONI Dichia"

#End Region




#Region "Car1 CARICHI Dichia"

#End Region


#Region "Cas1 CASI DI CARICO Dichia"

#End Region

#Region "trf1 TERRENO E FALDA Dichia"


    'Falda

#End Region

#Region "Nor1-EC NORME di EC7 EC8 Dichia"


#End Region

#Region "Cp2 COMPORTAMENTO DIAGRAMMA - PLAST.TERMINE Dichia"

#End Region

#Region " Funzioni "

    ''' <summary>
    ''' Picks the psi0, psi1 or psi2 table with ind_psi (0, 1 or 2) and then the row with tc.
    ''' Nessuno, both permanent types and plain variabile give 1, eccezionale gives 0, and each
    ''' category, wind, snow, thermal or traffic type gives its NOR_EC_Psi* module value. For
    ''' example, ind_psi = 2 with variabile_Vento returns NOR_EC_Psi2_Vento.
    ''' </summary>
    Public Function CalcolaPsiEC_(ByVal ind_psi As Integer, ByVal tc As Tipo_CarT) As Double
        Select Case ind_psi
            Case 0
                Select Case tc
                    Case Tipo_CarT.nessuno : Return 1
                    Case Tipo_CarT.permanente_strutturale : Return 1
                    Case Tipo_CarT.permanente_non_strutturale : Return 1
                    Case Tipo_CarT.variabile : Return 1
                    Case Tipo_CarT.variabile_Categoria_A : Return NOR_EC_Psi0_Categoria_A
                    Case Tipo_CarT.variabile_Categoria_B : Return NOR_EC_Psi0_Categoria_B
                    Case Tipo_CarT.variabile_Categoria_C : Return NOR_EC_Psi0_Categoria_C
                    Case Tipo_CarT.variabile_Categoria_D : Return NOR_EC_Psi0_Categoria_D
                    Case Tipo_CarT.variabile_Categoria_E : Return NOR_EC_Psi0_Categoria_E
                    Case Tipo_CarT.variabile_Categoria_F : Return NOR_EC_Psi0_Categoria_F
                    Case Tipo_CarT.variabile_Categoria_G : Return NOR_EC_Psi0_Categoria_G
                    Case Tipo_CarT.variabile_Categoria_H : Return NOR_EC_Psi0_Categoria_H
                    Case Tipo_CarT.variabile_Vento : Return NOR_EC_Psi0_Vento
                    Case Tipo_CarT.variabile_Neve_min_1000m : Return NOR_EC_Psi0_Neve_min_1000m
                    Case Tipo_CarT.variabile_Neve_mag_1000m : Return NOR_EC_Psi0_Neve_mag_1000m
                    Case Tipo_CarT.variabile_Variazioni_Termiche : Return NOR_EC_Psi0_Variazioni_Termiche
                    Case Tipo_CarT.variabili_da_traffico_tandem : Return NOR_EC_Psi0_variabili_da_traffico_tandem
                    Case Tipo_CarT.variabili_da_traffico_distribuiti : Return NOR_EC_Psi0_variabili_da_traffico_distribuiti
                    Case Tipo_CarT.variabili_da_traffico_folla : Return NOR_EC_Psi0_variabili_da_traffico_folla
                    Case Tipo_CarT.eccezionale : Return 0
                End Select
            Case 1
                Select Case tc
                    Case Tipo_CarT.nessuno : Return 1
                    Case Tipo_CarT.permanente_strutturale : Return 1
                    Case Tipo_CarT.permanente_non_strutturale : Return 1
                    Case Tipo_CarT.variabile : Return 1
                    Case Tipo_CarT.variabile_Categoria_A : Return NOR_EC_Psi1_Categoria_A
                    Case Tipo_CarT.variabile_Categoria_B : Return NOR_EC_Psi1_Categoria_B
                    Case Tipo_CarT.variabile_Categoria_C : Return NOR_EC_Psi1_Categoria_C
                    Case Tipo_CarT.variabile_Categoria_D : Return NOR_EC_Psi1_Categoria_D
                    Case Tipo_CarT.variabile_Categoria_E : Return NOR_EC_Psi1_Categoria_E
                    Case Tipo_CarT.variabile_Categoria_F : Return NOR_EC_Psi1_Categoria_F
                    Case Tipo_CarT.variabile_Categoria_G : Return NOR_EC_Psi1_Categoria_G
                    Case Tipo_CarT.variabile_Categoria_H : Return NOR_EC_Psi1_Categoria_H
                    Case Tipo_CarT.variabile_Vento : Return NOR_EC_Psi1_Vento
                    Case Tipo_CarT.variabile_Neve_min_1000m : Return NOR_EC_Psi1_Neve_min_1000m
                    Case Tipo_CarT.variabile_Neve_mag_1000m : Return NOR_EC_Psi1_Neve_mag_1000m
                    Case Tipo_CarT.variabile_Variazioni_Termiche : Return NOR_EC_Psi1_Variazioni_Termiche
                    Case Tipo_CarT.variabili_da_traffico_tandem : Return NOR_EC_Psi1_variabili_da_traffico_tandem
                    Case Tipo_CarT.variabili_da_traffico_distribuiti : Return NOR_EC_Psi1_variabili_da_traffico_distribuiti
                    Case Tipo_CarT.variabili_da_traffico_folla : Return NOR_EC_Psi1_variabili_da_traffico_folla
                    Case Tipo_CarT.eccezionale : Return 0
                End Select
            Case 2
                Select Case tc
                    Case Tipo_CarT.nessuno : Return 1
                    Case Tipo_CarT.permanente_strutturale : Return 1
                    Case Tipo_CarT.permanente_non_strutturale : Return 1
                    Case Tipo_CarT.variabile : Return 1
                    Case Tipo_CarT.variabile_Categoria_A : Return NOR_EC_Psi2_Categoria_A
                    Case Tipo_CarT.variabile_Categoria_B : Return NOR_EC_Psi2_Categoria_B
                    Case Tipo_CarT.variabile_Categoria_C : Return NOR_EC_Psi2_Categoria_C
                    Case Tipo_CarT.variabile_Categoria_D : Return NOR_EC_Psi2_Categoria_D
                    Case Tipo_CarT.variabile_Categoria_E : Return NOR_EC_Psi2_Categoria_E
                    Case Tipo_CarT.variabile_Categoria_F : Return NOR_EC_Psi2_Categoria_F
                    Case Tipo_CarT.variabile_Categoria_G : Return NOR_EC_Psi2_Categoria_G
                    Case Tipo_CarT.variabile_Categoria_H : Return NOR_EC_Psi2_Categoria_H
                    Case Tipo_CarT.variabile_Vento : Return NOR_EC_Psi2_Vento
                    Case Tipo_CarT.variabile_Neve_min_1000m : Return NOR_EC_Psi2_Neve_min_1000m
                    Case Tipo_CarT.variabile_Neve_mag_1000m : Return NOR_EC_Psi2_Neve_mag_1000m
                    Case Tipo_CarT.variabile_Variazioni_Termiche : Return NOR_EC_Psi2_Variazioni_Termiche
                    Case Tipo_CarT.variabili_da_traffico_tandem : Return NOR_EC_Psi2_variabili_da_traffico_tandem
                    Case Tipo_CarT.variabili_da_traffico_distribuiti : Return NOR_EC_Psi2_variabili_da_traffico_distribuiti
                    Case Tipo_CarT.variabili_da_traffico_folla : Return NOR_EC_Psi2_variabili_da_traffico_folla
                    Case Tipo_CarT.eccezionale : Return 0
                End Select
        End Select
        ' Reached for any ind_psi other than 0 to 2, or a tc with no case above, so an unexpected
        ' input gives factor 1, not an error.
        Return 1
    End Function

    ''' <summary>
    ''' Totals how many loads carry type tp. It checks the Tnas, Tpun and Spun lists, each only when
    ''' its _si flag is set, and then the three single Tst loads, each adding at most 1.
    ''' </summary>
    Public Function NumeroCarichiTipo(ByVal tp As Tipo_CarT) As Integer
        Dim iT As Integer
        NumeroCarichiTipo = 0
        If CAR1_Tnas_si Then
            For iT = 0 To CAR1_Tnas_num - 1
                If CAR1_Tnas_tipo(iT) = tp Then NumeroCarichiTipo += 1
            Next
        End If
        If CAR1_Tpun_si Then
            For iT = 0 To CAR1_Tpun_num - 1
                If CAR1_Tpun_tipo(iT) = tp Then NumeroCarichiTipo += 1
            Next
        End If
        If CAR1_Spun_si Then
            For iT = 0 To CAR1_Spun_num - 1
                If CAR1_Spun_tipo(iT) = tp Then NumeroCarichiTipo += 1
            Next
        End If
        If CAR1_Tst_1_si Then
            ' The first single load keeps its type in CAR1_Tst_tipo but is switched on by
            ' CAR1_Tst_1_si.
            If CAR1_Tst_tipo = tp Then NumeroCarichiTipo += 1
        End If
        If CAR1_Tst_2_si Then
            If CAR1_Tst_2_tipo = tp Then NumeroCarichiTipo += 1
        End If
        If CAR1_Tst_3_si Then
            If CAR1_Tst_3_tipo = tp Then NumeroCarichiTipo += 1
        End If
    End Function

    ''' <summary>
    ''' Sets block f_icon to the height nuovo and moves every later block by the same amount, so the
    ''' gaps between later blocks stay the same. For example, if co3_h_(2) is 100 and nuovo is 120,
    ''' delta is 20 and ESG1_elev_conc_h(2) through the last index each rise by 20.
    ''' </summary>
    Public Sub RidefinisciAltezzaConcio(ByVal nuovo As Double, ByVal f_icon As Integer)
        Dim delta As Double, ic As Integer
        delta = nuovo - co3_h_(f_icon)
        For ic = f_icon To ESG1_elev_conc_num - 1
            ESG1_elev_conc_h(ic) += delta
        Next
    End Sub

    ''' <summary>
    ''' Removes load case ind by copying each slot after it one place down in every CAS1_ array,
    ''' then reduces CAS1_num by one. For example, with CAS1_num = 4 and ind = 1, slots 1, 2 and 3
    ''' receive slots 2, 3 and 4, and the count becomes 3.
    ''' </summary>
    Public Sub EliminaCasoCarico(ByVal ind As Integer)
        Dim ic As Integer, it As Integer
        ' The last pass reads slot ic + 1 = CAS1_num, so every array here must have at least one
        ' slot past the current case count. That trailing slot is left as it was.
        For ic = ind To CAS1_num - 1
            CAS1_nome(ic) = CAS1_nome(ic + 1)
            CAS1_desc(ic) = CAS1_desc(ic + 1)
            CAS1_tipo(ic) = CAS1_tipo(ic + 1)
            CAS1_cM_pp(ic) = CAS1_cM_pp(ic + 1)
            CAS1_cM_terM(ic) = CAS1_cM_terM(ic + 1)
            CAS1_cM_fldM(ic) = CAS1_cM_fldM(ic + 1)
            CAS1_cM_terC(ic) = CAS1_cM_terC(ic + 1)
            CAS1_cM_fldC(ic) = CAS1_cM_fldC(ic + 1)
            CAS1_Ssm_SI(ic) = CAS1_Ssm_SI(ic + 1)
            CAS1_Ssm_SI_sg(ic) = CAS1_Ssm_SI_sg(ic + 1)
            CAS1_casVer(ic) = CAS1_casVer(ic + 1)
            ' The two-dimensional factor tables hold one column per load, so each is shifted only
            ' across the columns in use for its own load list.
            For it = 0 To CAR1_Tnas_num - 1
                CAS1_C_ter_nas(ic, it) = CAS1_C_ter_nas(ic + 1, it)
                CAS1_C_ter_nas_sism(ic, it) = CAS1_C_ter_nas_sism(ic + 1, it)
            Next
            For it = 0 To CAR1_Tpun_num - 1
                CAS1_C_ter_pun(ic, it) = CAS1_C_ter_pun(ic + 1, it)
                CAS1_C_ter_pun_sism(ic, it) = CAS1_C_ter_pun_sism(ic + 1, it)
            Next
            For it = 0 To CAR1_Snas_num - 1
                CAS1_C_str_nas(ic, it) = CAS1_C_str_nas(ic + 1, it)
                CAS1_C_str_nas_sism(ic, it) = CAS1_C_str_nas_sism(ic + 1, it)
            Next
            For it = 0 To CAR1_Spun_num - 1
                CAS1_C_str_pun(ic, it) = CAS1_C_str_pun(ic + 1, it)
                CAS1_C_str_pun_sism(ic, it) = CAS1_C_str_pun_sism(ic + 1, it)
            Next
            CAS1_C_str_T(ic) = CAS1_C_str_T(ic + 1)
            CAS1_C_str_T_sism(ic) = CAS1_C_str_T_sism(ic + 1)
            CAS1_C_str_2_T(ic) = CAS1_C_str_2_T(ic + 1)
            CAS1_C_str_2_T_sism(ic) = CAS1_C_str_2_T_sism(ic + 1)
            CAS1_C_str_3_T(ic) = CAS1_C_str_3_T(ic + 1)
            CAS1_C_str_3_T_sism(ic) = CAS1_C_str_3_T_sism(ic + 1)
        Next
        ' Any new field added to a load case must also be copied above, or deleting a case would
        ' leave that field out of step with the others.
        CAS1_num -= 1
    End Sub

    ''' <summary>
    ''' Rebuilds the TRF1_ layer and soil arrays from a CtlStratigrafia, making one soil entry per
    ''' layer with TRF1_str_punter(ist) = ist. It then sets the water table settings from the
    ''' object's water tables.
    ''' </summary>
    Friend Sub ImportaStratigrafia(ByVal s As CtlStratigrafia)
        Dim ist As Integer, zp As Double, hp As Double
        TRF1_str_num = s.StrNumero
        TRF1_ter_num = s.StrNumero
        For ist = 0 To s.StrNumero - 1
            s.QuoteStrato(ist, zp, hp)
            ' Layer tops are stored relative to s.z0, using the zp that QuoteStrato returns for
            ' the layer.
            TRF1_str_h(ist) = zp - s.z0
            TRF1_str_im(ist) = 0
            TRF1_str_iv(ist) = 0
            TRF1_str_des(ist) = s.Strato(ist).Nome & " " & s.Strato(ist).Descrizione
            TRF1_str_punter(ist) = ist

            TRF1_ter_desc(ist) = "Terreno " & (ist + 1).ToString
            ' G and p are given defaults here, but the ModG1 and CoefNu1 lines below overwrite
            ' them with the same defaults when those values are not defined. K and k0 are always
            ' fixed.
            TRF1_ter_K(ist) = 1
            TRF1_ter_G(ist) = 200
            TRF1_ter_p(ist) = 0.15
            TRF1_ter_k0(ist) = 0.44
            ' Each optional property is copied only when its Def flag is set. Otherwise it gets 0,
            ' or the fixed defaults for the two unit weights.
            If s.Strato(ist).CoeDef Then TRF1_ter_coe(ist) = s.Strato(ist).Coe Else TRF1_ter_coe(ist) = 0
            If s.Strato(ist).FiDef Then TRF1_ter_phi(ist) = s.Strato(ist).Fi Else TRF1_ter_phi(ist) = 0
            If s.Strato(ist).SuDef Then TRF1_ter_su(ist) = s.Strato(ist).Su Else TRF1_ter_su(ist) = 0
            If s.Strato(ist).QuDef Then TRF1_ter_qu(ist) = s.Strato(ist).Qu Else TRF1_ter_qu(ist) = 0
            If s.Strato(ist).GdDef Then TRF1_ter_g_d(ist) = s.Strato(ist).Gd Else TRF1_ter_g_d(ist) = 0.00185
            If s.Strato(ist).GtDef Then TRF1_ter_g_s(ist) = s.Strato(ist).Gt Else TRF1_ter_g_s(ist) = 0.002
            If s.Strato(ist).ModG1Def Then TRF1_ter_G(ist) = s.Strato(ist).ModG1 Else TRF1_ter_G(ist) = 200
            If s.Strato(ist).CoefNu1Def Then TRF1_ter_p(ist) = s.Strato(ist).CoefNu1 Else TRF1_ter_p(ist) = 0.15
            ' Class 1 with soil category 2 becomes cohesive, with only su enabled. Class 1 with
            ' any other category becomes non-cohesive, with coe and qu enabled. Class 2 becomes
            ' rock, with only qu enabled. An undefined or other class also becomes non-cohesive.
            If s.Strato(ist).ClasseDef Then
                Select Case s.Strato(ist).Classe
                    Case 1
                        Select Case s.Strato(ist).ClasseTerreno.Categoria
                            Case 2
                                TRF1_ter_tipo(ist) = Tipo_Ter.coesivo
                                TRF1_ter_col(ist) = ImportaStratigrafiaColTer(2)
                                TRF1_ter_coe_si(ist) = False
                                TRF1_ter_su_si(ist) = True
                                TRF1_ter_qu_si(ist) = False
                            Case Else
                                TRF1_ter_tipo(ist) = Tipo_Ter.non_coesivo
                                TRF1_ter_col(ist) = ImportaStratigrafiaColTer(1)
                                TRF1_ter_coe_si(ist) = True
                                TRF1_ter_su_si(ist) = False
                                TRF1_ter_qu_si(ist) = True
                        End Select
                    Case 2
                        TRF1_ter_tipo(ist) = Tipo_Ter.roccia
                        TRF1_ter_col(ist) = ImportaStratigrafiaColTer(3)
                        TRF1_ter_coe_si(ist) = False
                        TRF1_ter_su_si(ist) = False
                        TRF1_ter_qu_si(ist) = True
                    Case Else
                        TRF1_ter_tipo(ist) = Tipo_Ter.non_coesivo
                        TRF1_ter_col(ist) = ImportaStratigrafiaColTer(1)
                        TRF1_ter_coe_si(ist) = True
                        TRF1_ter_su_si(ist) = False
                        TRF1_ter_qu_si(ist) = True
                End Select
            Else
                TRF1_ter_tipo(ist) = Tipo_Ter.non_coesivo
                TRF1_ter_col(ist) = ImportaStratigrafiaColTer(1)
                TRF1_ter_coe_si(ist) = True
                TRF1_ter_su_si(ist) = False
                TRF1_ter_qu_si(ist) = True
            End If
        Next

        ' Falda
        If s.FalNumero > 0 Then
            TRF1_fld_si = True
            TRF1_fld_h_M = s.Falda(0).z0 - s.z0
            For ist = 0 To s.FalNumero - 1
                TRF1_fld_h_M = Math.Max(TRF1_fld_h_M, s.Falda(ist).z0 - s.z0)
            Next
            ' By default h_V comes from cp2_cz(3, 0) and h_I is -400, with hi_tipo 0.
            TRF1_fld_h_V = cp2_cz(3, 0)
            TRF1_fld_h_I = -400
            TRF1_fld_grd = False
            TRF1_fld_hi_tipo = 0
            TRF1_fld_g_w = 0.000980665
            ' If the water table lies below h_V, both h_V and h_I are lowered to it and hi_tipo
            ' becomes 1. For example, with h_M = -80 and cp2_cz(3, 0) = -50, both become -80.
            If TRF1_fld_h_M < TRF1_fld_h_V Then
                TRF1_fld_h_V = TRF1_fld_h_M
                TRF1_fld_h_I = TRF1_fld_h_V
                TRF1_fld_hi_tipo = 1
            End If

        Else
            ' With no water tables only the flag is cleared, and the other TRF1_fld_ values keep
            ' their earlier contents.
            TRF1_fld_si = False
        End If
    End Sub

    ''' <summary>
    ''' Builds a new CtlStratigrafia from the TRF1_ arrays, adding only layers with a positive
    ''' thickness, so the result can have fewer layers than TRF1_str_num. ctmec affects only how
    ''' cohesive and rock soils are classed. sban 1 or 2 cuts the profile at the first point of the
    ''' M or V profile, and any other value leaves it uncut.
    ''' </summary>
    Friend Function EsportaStratigrafia(ByVal ctmec As Boolean, ByVal sban As Integer) As CtlStratigrafia
        Dim ist As Integer, ikp As Integer, hst As Double, hpal As Double
        EsportaStratigrafia = New CtlStratigrafia
        For ist = 0 To TRF1_str_num - 1
            If ist = 0 Then
                ' The exported top is the highest of the first layer top and the first points of
                ' the M and V profiles, so the first layer can come out thicker than it is stored.
                EsportaStratigrafia.z0 = TRF1_str_h(0)
                EsportaStratigrafia.z0 = Math.Max(EsportaStratigrafia.z0, TRF1_prf_V_z(0))
                EsportaStratigrafia.z0 = Math.Max(EsportaStratigrafia.z0, TRF1_prf_M_z(0))
            End If
            ' hpal is at least 300, or the longest pile length when piles exist. It is recomputed
            ' on each pass with the same result.
            hpal = 300
            'LUNGHEZZA PALI +300
            If ESG1_pali_si Then
                For ikp = 0 To ESG1_pali_num - 1
                    hpal = Math.Max(hpal, ESG1_pali_lung(ikp))
                Next
            End If

            hst = 0
            ' Thickness rules: the first of several layers runs from z0 down to the next layer
            ' top, and a middle layer is the difference of two stored tops. The last layer is
            ' given hpal. A single layer runs from z0 down to hpal below cp2_cz(2, 0). For
            ' example, tops 0, -200 and -500 with hpal 300 give thicknesses 200, 300 and 300.
            If ist = 0 Then
                If TRF1_str_num = 1 Then
                    hst = EsportaStratigrafia.z0 - (cp2_cz(2, 0) - hpal)
                Else
                    hst = EsportaStratigrafia.z0 - TRF1_str_h(ist + 1)
                End If
            ElseIf ist = TRF1_str_num - 1 Then
                hst = hpal
            Else
                hst = TRF1_str_h(ist) - TRF1_str_h(ist + 1)
            End If
            If hst > 0 Then
                EsportaStratigrafia.StrAggiungi()
                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Altezza = hst
                ' Cohesive soil becomes medium clay, unless ctmec is set and cohesion is enabled,
                ' in which case it becomes medium sand. Rock becomes a medium-strength rock class,
                ' unless ctmec is set and cohesion is enabled, in which case it becomes medium
                ' gravel under class 1.
                Select Case TRF1_ter_tipo(TRF1_str_punter(ist))
                    Case Tipo_Ter.coesivo
                        If ctmec Then
                            If TRF1_ter_coe_si(TRF1_str_punter(ist)) Then
                                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Classe = 1
                                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).ClasseTerreno = GeoClasseTerreno.ClasseSabbiaMedia
                            Else
                                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Classe = 1
                                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).ClasseTerreno = GeoClasseTerreno.ClasseArgillaMedia
                            End If
                        Else
                            EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Classe = 1
                            EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).ClasseTerreno = GeoClasseTerreno.ClasseArgillaMedia
                        End If
                        EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Nome = "Coesivo"
                    Case Tipo_Ter.non_coesivo
                        EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Classe = 1
                        EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).ClasseTerreno = GeoClasseTerreno.ClasseSabbiaMedia
                        EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Nome = "Non coesivo"
                    Case Tipo_Ter.roccia
                        If ctmec Then
                            If TRF1_ter_coe_si(TRF1_str_punter(ist)) Then
                                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Classe = 1
                                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).ClasseTerreno = GeoClasseTerreno.ClasseGhiaiaMedia
                            Else
                                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Classe = 2
                                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).ClasseRoccia = GeoClasseRoccia.ClasseRocciaMediaResistenza
                            End If
                        Else
                            EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Classe = 2
                            EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).ClasseRoccia = GeoClasseRoccia.ClasseRocciaMediaResistenza
                        End If
                        EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Nome = "Roccia"
                End Select
                ' Strength and unit-weight values are read through TRF1_str_punter, since a layer
                ' refers to a soil entry, but the description belongs to the layer itself.
                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Coe = TRF1_ter_coe(TRF1_str_punter(ist))
                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Fi = TRF1_ter_phi(TRF1_str_punter(ist))
                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Su = TRF1_ter_su(TRF1_str_punter(ist))
                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Qu = TRF1_ter_qu(TRF1_str_punter(ist))
                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Gd = TRF1_ter_g_d(TRF1_str_punter(ist))
                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Gt = TRF1_ter_g_s(TRF1_str_punter(ist))
                EsportaStratigrafia.Strato(EsportaStratigrafia.StrNumero - 1).Descrizione = TRF1_str_des(ist)
            End If

        Next
        ' Only one water table is exported, at the stored TRF1_fld_h_M.
        If TRF1_fld_si Then
            EsportaStratigrafia.FalAggiungi()
            EsportaStratigrafia.Falda(EsportaStratigrafia.FalNumero - 1).z0 = TRF1_fld_h_M
        End If
        If sban = 1 Then
            EsportaStratigrafia.Sbanca(TRF1_prf_M_z(0))
        ElseIf sban = 2 Then
            EsportaStratigrafia.Sbanca(TRF1_prf_V_z(0))
        End If
    End Function
    ''' <summary>
    ''' Maps a soil type index to a fully opaque fill colour: 1 gives c0, 2 gives c1 and 3 gives c2,
    ''' and any other index falls back to c0.
    ''' </summary>
    Private Function ImportaStratigrafiaColTer(ByVal ind As Integer) As Color
        Dim c0 As Color = Color.FromArgb(255, 255, 255, 157)
        Dim c1 As Color = Color.FromArgb(255, 255, 160, 66)
        Dim c2 As Color = Color.FromArgb(255, 230, 230, 230)
        Select Case ind
            Case 1 : Return c0
            Case 2 : Return c1
            Case 3 : Return c2
            Case Else
                Return c0
        End Select
    End Function

    ''' <summary>
    ''' Replaces the SPT arrays with the test's readings, copying each depth and blow count in order
    ''' and setting ESG1_spt_num to match.
    ''' </summary>
    Friend Sub ImportaProvaSPT(ByVal s As CtlProvaSpt)
        Dim i As Integer
        ESG1_spt_num = s.SptNumero
        For i = 0 To s.SptNumero - 1
            ESG1_spt_quota(i) = s.Dato(i).z
            ESG1_spt_val(i) = s.Dato(i).Nspt
        Next
    End Sub

    ''' <summary>
    ''' Builds a new SPT test under a fixed name and adds one reading for each stored depth and
    ''' value, in array order.
    ''' </summary>
    Friend Function EsportaProvaSPT() As CtlProvaSpt
        Dim i As Integer
        EsportaProvaSPT = New CtlProvaSpt()
        EsportaProvaSPT.Nome = "Da IS Muri"
        For i = 0 To ESG1_spt_num - 1
            EsportaProvaSPT.SptAggiungi(ESG1_spt_quota(i), ESG1_spt_val(i))
        Next
    End Function
#End Region



End Module
End Namespace

' Computes water and seismic pressure terms for load case ic from module-wide soil, water-table
' and geometry arrays: a seismic term summed over soil down to a base level, hydrostatic pressure
' at a given level, and uplift interpolated along the base between two geometry points.
' IndiceTerrenoDaQuota_ uses the same layer tables to map an elevation to a soil index.
' EliminaCentro removes one entry from a list of centres. The TRF1_, CAS1_ and cp2_ arrays must be
' filled before any call, and elevations fall negative downward.
Imports MideVan
Imports System.Math
Namespace TorreVik
Partial Module Module1_mur

    'coefficiente di sovrapressioni dinamiche

    'Terreno falda
    'Profilo

    Public Function CalcolaSvpSism_Wood(ByVal ic As Integer) As Double
        ' Sums thickness times unit weight times coefficient down to quotaBase. Soil above the
        ' water level uses the dry weight with the terrain coefficient. Soil below it adds the
        ' saturated-minus-dry difference, weighted by the water coefficient. Example with one
        ' zone: base -2, water -0.5, dry weight 18, saturated weight 20, both coefficients 1 gives
        ' 0.5*18 + 1.5*(2*1 + 18*1) = 39.
        Dim svp As Double
        Dim quotaBase As Double = cp2_cz(2, 0)
        svp = 0.0
        If TRF1_zona1_si Then
            If TRF1_fld_si Then
                ' With the water level between the base and ground level 0, the column splits into
                ' dry and submerged parts. -TRF1_fld_h_M is the dry thickness because the level is
                ' negative.
                If TRF1_fld_h_M > quotaBase And 0.0 > TRF1_fld_h_M Then
                    svp += -TRF1_fld_h_M * TRF1_ter_g_d(TRF1_zona1_punter) * CAS1_cM_terC(ic)
                    svp += (TRF1_fld_h_M - quotaBase) * ((TRF1_ter_g_s(TRF1_zona1_punter) - TRF1_ter_g_d(TRF1_zona1_punter)) * CAS1_cM_fldC(ic) + TRF1_ter_g_d(TRF1_zona1_punter) * CAS1_cM_terC(ic))
                ElseIf TRF1_fld_h_M >= 0.0 Then
                    svp += -quotaBase * ((TRF1_ter_g_s(TRF1_zona1_punter) - TRF1_ter_g_d(TRF1_zona1_punter)) * CAS1_cM_fldC(ic) + TRF1_ter_g_d(TRF1_zona1_punter) * CAS1_cM_terC(ic))
                Else
                    svp += -quotaBase * TRF1_ter_g_d(TRF1_zona1_punter) * CAS1_cM_terC(ic)
                End If
            Else
                svp += -quotaBase * TRF1_ter_g_d(TRF1_zona1_punter) * CAS1_cM_terC(ic)
            End If
        Else
            Dim terUltimo As Integer
            Dim terStrato As Integer
            ' Layers run top-down by their top elevation str_h. The loop stops at the first layer
            ' whose top lies below the base.
            For k As Integer = 0 To TRF1_str_num - 1
                ' The last layer has no lower top, so it counts from its top down to quotaBase.
                If k = TRF1_str_num - 1 Then
                    If TRF1_str_h(k) < quotaBase Then
                        Exit For
                    End If
                    terUltimo = TRF1_str_punter(k)
                    If TRF1_fld_si Then
                        If TRF1_fld_h_M > quotaBase And TRF1_str_h(k) > TRF1_fld_h_M Then
                            svp += (TRF1_str_h(k) - TRF1_fld_h_M) * TRF1_ter_g_d(terUltimo) * CAS1_cM_terC(ic)
                            svp += (TRF1_fld_h_M - quotaBase) * ((TRF1_ter_g_s(terUltimo) - TRF1_ter_g_d(terUltimo)) * CAS1_cM_fldC(ic) + TRF1_ter_g_d(terUltimo) * CAS1_cM_terC(ic))
                        ElseIf TRF1_fld_h_M >= TRF1_str_h(k) Then
                            svp += (TRF1_str_h(k) - quotaBase) * ((TRF1_ter_g_s(terUltimo) - TRF1_ter_g_d(terUltimo)) * CAS1_cM_fldC(ic) + TRF1_ter_g_d(terUltimo) * CAS1_cM_terC(ic))
                        Else
                            svp += (TRF1_str_h(k) - quotaBase) * TRF1_ter_g_d(terUltimo) * CAS1_cM_terC(ic)
                        End If
                    Else
                        svp += (TRF1_str_h(k) - quotaBase) * TRF1_ter_g_d(terUltimo) * CAS1_cM_terC(ic)
                    End If
                Else
                    If TRF1_str_h(k) < quotaBase Then
                        Exit For
                    End If
                    terStrato = TRF1_str_punter(k)
                    ' When the next layer's top is still at or above the base, this layer counts
                    ' its full thickness. Otherwise it straddles the base and is cut at quotaBase
                    ' below.
                    If TRF1_str_h(k + 1) >= quotaBase Then
                        If TRF1_fld_si Then
                            ' When the water level lies inside the layer, the layer splits at that
                            ' level. When the level is above the layer's top, the whole layer is
                            ' submerged.
                            If TRF1_fld_h_M <= TRF1_str_h(k) And TRF1_fld_h_M > TRF1_str_h(k + 1) Then
                                svp += (TRF1_str_h(k) - TRF1_fld_h_M) * TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic)
                                svp += (TRF1_fld_h_M - TRF1_str_h(k + 1)) * ((TRF1_ter_g_s(terStrato) - TRF1_ter_g_d(terStrato)) * CAS1_cM_fldC(ic) + TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic))
                            ElseIf TRF1_fld_h_M > TRF1_str_h(k) Then
                                svp += (TRF1_str_h(k) - TRF1_str_h(k + 1)) * ((TRF1_ter_g_s(terStrato) - TRF1_ter_g_d(terStrato)) * CAS1_cM_fldC(ic) + TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic))
                            Else
                                svp += (TRF1_str_h(k) - TRF1_str_h(k + 1)) * TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic)
                            End If
                        Else
                            svp += (TRF1_str_h(k) - TRF1_str_h(k + 1)) * TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic)
                        End If
                    ElseIf TRF1_fld_si Then
                        If TRF1_fld_h_M > quotaBase And TRF1_fld_h_M < TRF1_str_h(k) Then
                            svp += (TRF1_str_h(k) - TRF1_fld_h_M) * TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic)
                            svp += (TRF1_fld_h_M - quotaBase) * ((TRF1_ter_g_s(terStrato) - TRF1_ter_g_d(terStrato)) * CAS1_cM_fldC(ic) + TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic))
                        ElseIf TRF1_fld_h_M > quotaBase Then
                            svp += (TRF1_str_h(k) - quotaBase) * ((TRF1_ter_g_s(terStrato) - TRF1_ter_g_d(terStrato)) * CAS1_cM_fldC(ic) + TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic))
                        Else
                            svp += (TRF1_str_h(k) - quotaBase) * TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic)
                        End If
                    Else
                        svp += (TRF1_str_h(k) - quotaBase) * TRF1_ter_g_d(terStrato) * CAS1_cM_terC(ic)
                    End If
                End If
            Next
        End If
        ' This line and the next cancel to SSm1_kh times the sum when quotaBase is nonzero. With
        ' quotaBase 0 the Double arithmetic gives NaN.
        svp = -svp / quotaBase
        Return SSm1_kh * svp * -quotaBase
    End Function

    ''' <summary>
    ''' Returns zero above the water level, when there is no water, or above the first vertex of
    ''' poldb_prfM_muro. Otherwise the pressure grows linearly with depth below the level: level -1
    ''' and zq -3 give 2*0.000981*CAS1_cM_fldC(ic).
    ''' </summary>
    Public Function CalcolaPressioneFaldaDaQuota_(ByVal zq As Double, ByVal ic As Integer) As Double
        If zq > TRF1_fld_h_M Then
            Return 0.0
        End If
        If Not TRF1_fld_si Then
            Return 0.0
        End If
        If zq > poldb_prfM_muro.Vertice(0).y Then
            Return 0.0
        End If
        Return (TRF1_fld_h_M - zq) * 0.000981 * CAS1_cM_fldC(ic)
    End Function

    ''' <summary>
    ''' Uplift acts only between point V (cp2 index 3) and point M (index 2), and is zero outside
    ''' that span.
    ''' </summary>
    Public Function CalcolaSottoPressione(ByVal x As Double, ByVal ic As Integer) As Double
        If Not TRF1_fld_si Then
            Return 0.0
        End If
        Dim altezzaM, altezzaV As Double
        Dim puntoM As New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0))
        Dim pressM, pressV As Double
        Dim puntoV As New G2dPunto(cp2_cx(3, 0), cp2_cz(3, 0))
        If x < puntoV.x Then
            Return 0.0
        End If
        If x > puntoM.x Then
            Return 0.0
        End If
        ' Equal abscissae would divide by zero in the interpolation below.
        If puntoV.x = puntoM.x Then
            Return 0.0
        End If
        ' Heads are clipped at zero, so a base point above its water level contributes no negative
        ' pressure.
        altezzaM = Max(0.0, TRF1_fld_h_M - cp2_cz(2, 0))
        altezzaV = Max(0.0, TRF1_fld_h_V - cp2_cz(3, 0))
        pressM = altezzaM * 0.000981 * CAS1_cM_fldC(ic)
        pressV = altezzaV * 0.000981 * CAS1_cM_fldC(ic)
        ' Interpolates linearly from pressV at V to pressM at M. At the midpoint the result is
        ' their average times FEM_temp_coefFilt.
        Return (pressV + (x - puntoV.x) * (pressM - pressV) / (puntoM.x - puntoV.x)) * FEM_temp_coefFilt
    End Function

    ''' <summary>
    ''' Returns the soil pointer of the layer whose top is at or above zq and whose next top is
    ''' below it. Returns -1 when zq lies above the first top or there are no layers.
    ''' </summary>
    Public Function IndiceTerrenoDaQuota_(ByVal zq As Double) As Integer
        Dim indStrato As Integer = -1
        For k As Integer = 0 To TRF1_str_num - 1
            ' This test ignores k, so it decides on the first pass. If it fails at the last k,
            ' TRF1_str_h(k) >= zq is also false, so AndAlso never reads str_h(k+1) past the end.
            If TRF1_str_h(TRF1_str_num - 1) >= zq Then
                indStrato = TRF1_str_num - 1
                Exit For
            End If
            If TRF1_str_h(k) >= zq AndAlso TRF1_str_h(k + 1) < zq Then
                indStrato = k
                Exit For
            End If
        Next
        If indStrato < 0 Then
            Return -1
        End If
        Return TRF1_str_punter(indStrato)
    End Function

    ''' <summary>
    ''' Shifts later entries down one place to close the gap at ind. The old last slot keeps its
    ''' value but lies beyond the new count.
    ''' </summary>
    Public Sub EliminaCentro(ByVal ind As Integer)
        If STB1_Ctr_num <= 0 Then
            Return
        End If
        For k As Integer = ind To STB1_Ctr_num - 2
            STB1_Ctr_x(k) = STB1_Ctr_x(k + 1)
            STB1_Ctr_z(k) = STB1_Ctr_z(k + 1)
        Next
        STB1_Ctr_num = STB1_Ctr_num - 1
    End Sub

End Module
End Namespace

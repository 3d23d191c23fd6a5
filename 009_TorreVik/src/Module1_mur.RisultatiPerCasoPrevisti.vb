' Decides whether a given load combination should be used for a given wall check. It maps a check
' kind and a combination index to true or false. The answer depends on settings read outside the
' parameter list: NOR_nor, NOR_EC_appro or NOR_NTC_appro, ESG1_tipo, FEM_temp_fndbloc,
' STB1_Ctr_num and several g_dp.ParGlo(0).ParBoolean flags. The combination itself is seen only
' through CAS1_tipo(ccas) and, for sliding, CAS1_Ssm_SI(ccas). The function reads this state and
' changes none of it, so callers can query any check and index pair in any order.
Imports System.Math
Imports MideVanBase.Utili
Namespace TorreVik
Partial Module Module1_mur

    ''' <summary>
    ''' Returns True only when some branch for tipo_ver meets an explicit "Return True", or when a
    ''' sliding check returns one of the ParBoolean flags. Every other path leaves the Select and
    ''' reaches the final Return False. Nothing here checks the range of ccas; it is passed straight
    ''' to CAS1_tipo and CAS1_Ssm_SI.
    ''' </summary>
    Public Function RisultatiPerCaso(ByVal tipo_ver As TipoVerificaMuro, ByVal ccas As Integer) As Boolean
        ' Each Case handles exactly one check kind and VB does not fall through between Cases. A
        ' TipoVerificaMuro value with no Case below skips the whole block and yields False.
        Select Case tipo_ver
            Case TipoVerificaMuro.FustoPressoFlessione
                ' The Else branch here and in the Cases below covers every NOR_nor value other
                ' than EC, not just one alternative standard.
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            ' Under EC approccio1 both SLU and SLU_GEO combinations count. For
                            ' example, a combination whose CAS1_tipo is SLU_GEO gives True here.
                            ' The same combination under approccio2 fails the test below and ends
                            ' as False.
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            ' approccio2 and approccio3 accept plain SLU only. An EC approach
                            ' value not listed matches no inner Case and gives False.
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    ' Any NOR_NTC_appro other than approccio1 takes the Else path, which admits
                    ' SLU alone.
                    If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                        If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End If
                End If
            ' Shear on the stem uses the same selection as bending: SLU or SLU_GEO under approach
            ' 1, and only SLU otherwise.
            Case TipoVerificaMuro.FustoTaglio
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                        If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End If
                End If
            ' The concrete stress limit on the stem applies only when ESG1_tipo is a_ca. It takes
            ' Caratteristica and Quasi_Perm combinations, and both standard branches test the same
            ' thing. Any other wall type gives False whatever the combination.
            Case TipoVerificaMuro.FustoTensioneLimCls
                If NOR_nor = NormativaUsata.EC Then
                    If ESG1_tipo = Tipo_Muro.a_ca Then
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica OrElse CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                    End If
                Else
                    If ESG1_tipo = Tipo_Muro.a_ca Then
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica OrElse CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                    End If
                End If
            ' The steel stress limit on the stem takes only Caratteristica combinations, again
            ' only for a_ca walls. A Quasi_Perm combination that passes the concrete check returns
            ' False here.
            Case TipoVerificaMuro.FustoTensioneLimAcciaio
                If NOR_nor = NormativaUsata.EC Then
                    If ESG1_tipo = Tipo_Muro.a_ca Then
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica Then Return True
                    End If
                Else
                    If ESG1_tipo = Tipo_Muro.a_ca Then
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica Then Return True
                    End If
                End If
            ' Three conditions must all hold for the stem crack check: the wall is a_ca, global
            ' flag 25 is set, and the combination type fits the standard. If either of the first
            ' two fails, every combination gives False.
            Case TipoVerificaMuro.FustoFessure
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    If g_dp.ParGlo(0).ParBoolean(25) Then
                        If NOR_nor = NormativaUsata.EC Then
                            ' Under EC only Quasi_Perm is used. The other branch also accepts
                            ' Frequente, so a Frequente combination gives False under EC and True
                            ' otherwise.
                            If CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                        Else
                            If CAS1_tipo(ccas) = tipo_cas.Frequente OrElse CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                        End If
                    End If
                End If
            ' The foundation checks are gated on a_ca or a_fusmur_fonca, which is wider than the
            ' a_ca-only gate used for the stem. Inside the gate the ultimate-state rule is the
            ' usual one by approach.
            Case TipoVerificaMuro.FondPressoFlessione
                If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    If NOR_nor = NormativaUsata.EC Then
                        Select Case NOR_EC_appro
                            Case ApprocciEC.approccio1
                                If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                            Case ApprocciEC.approccio2
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                            Case ApprocciEC.approccio3
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End Select
                    Else
                        If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Else
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End If
                    End If
                End If
            Case TipoVerificaMuro.FondTaglio
                ' Foundation shear runs for every wall type except a_muratura. For a_muratura it
                ' runs only when global flag 10 is true. For example, an a_muratura wall with flag
                ' 10 false gives False for every combination, while any other wall type goes on to
                ' the approach rules.
                If ESG1_tipo <> Tipo_Muro.a_muratura OrElse (ESG1_tipo = Tipo_Muro.a_muratura AndAlso g_dp.ParGlo(0).ParBoolean(10)) Then
                    If NOR_nor = NormativaUsata.EC Then
                        Select Case NOR_EC_appro
                            Case ApprocciEC.approccio1
                                If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                            Case ApprocciEC.approccio2
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                            Case ApprocciEC.approccio3
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End Select
                    Else
                        If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Else
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End If
                    End If
                End If
            ' The foundation concrete stress limit uses the same Caratteristica and Quasi_Perm
            ' pair as the stem check. It is open to a_fusmur_fonca walls as well as a_ca.
            Case TipoVerificaMuro.FondTensioneLimCls
                If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    If NOR_nor = NormativaUsata.EC Then
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica OrElse CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica OrElse CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                    End If
                End If
            ' The foundation steel stress limit takes Caratteristica only, for a_ca or
            ' a_fusmur_fonca walls.
            Case TipoVerificaMuro.FondTensioneLimAcciaio
                If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    If NOR_nor = NormativaUsata.EC Then
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica Then Return True
                    End If
                End If
            Case TipoVerificaMuro.FondFessure
                If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    ' The foundation crack check depends on global flag 26, separate from flag 25
                    ' used for the stem. Each part's crack check can therefore be switched on or
                    ' off on its own.
                    If g_dp.ParGlo(0).ParBoolean(26) Then
                        If NOR_nor = NormativaUsata.EC Then
                            If CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                        Else
                            If CAS1_tipo(ccas) = tipo_cas.Frequente OrElse CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                        End If
                    End If
                End If
            ' The AliCAP checks below are all gated on a_ca alone. For a_fusmur_fonca walls they
            ' give False even though the foundation checks run.
            Case TipoVerificaMuro.AliCAPPressoFlessione
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    If NOR_nor = NormativaUsata.EC Then
                        Select Case NOR_EC_appro
                            Case ApprocciEC.approccio1
                                If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                            Case ApprocciEC.approccio2
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                            Case ApprocciEC.approccio3
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End Select
                    Else
                        If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Else
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End If
                    End If
                End If
            ' AliCAP shear uses the same approach-based SLU and SLU_GEO rule as AliCAP bending.
            Case TipoVerificaMuro.AliCAPTaglio
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    If NOR_nor = NormativaUsata.EC Then
                        Select Case NOR_EC_appro
                            Case ApprocciEC.approccio1
                                If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                            Case ApprocciEC.approccio2
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                            Case ApprocciEC.approccio3
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End Select
                    Else
                        If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Else
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End If
                    End If
                End If
            ' No standard branch is taken here: for a_ca walls the concrete stress limit takes
            ' Caratteristica or Quasi_Perm under any NOR_nor.
            Case TipoVerificaMuro.AliCAPTensioneLimCls
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    If CAS1_tipo(ccas) = tipo_cas.Caratteristica OrElse CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                End If
            ' The AliCAP steel stress limit takes Caratteristica only, and both standard branches
            ' agree.
            Case TipoVerificaMuro.AliCAPTensioneLimAcciaio
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    If NOR_nor = NormativaUsata.EC Then
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.Caratteristica Then Return True
                    End If
                End If
            Case TipoVerificaMuro.AliCAPFessure
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    ' The AliCAP crack check has its own switch, global flag 27. Its combination
                    ' rule matches the other crack checks: Quasi_Perm under EC, and Frequente or
                    ' Quasi_Perm otherwise.
                    If g_dp.ParGlo(0).ParBoolean(27) Then
                        If NOR_nor = NormativaUsata.EC Then
                            If CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                        Else
                            If CAS1_tipo(ccas) = tipo_cas.Frequente OrElse CAS1_tipo(ccas) = tipo_cas.Quasi_Perm Then Return True
                        End If
                    End If
                End If
            ' The geotechnical bearing checks have no wall-type gate, so they follow only the
            ' standard and approach rules.
            Case TipoVerificaMuro.GeoCapacitaPortanteDrenata
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                        If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End If
                End If
            ' The undrained bearing check selects exactly the same combinations as the drained
            ' one.
            Case TipoVerificaMuro.GeoCapacitaPortanteNonDrenata
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                        If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End If
                End If
            Case TipoVerificaMuro.GeoScorrimentoDrenato
                ' When FEM_temp_fndbloc is true, the drained sliding check is excluded before the
                ' combination type is even looked at.
                If FEM_temp_fndbloc Then Return False
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    ' Under the non-EC branch, an SLU combination is accepted before the approach
                    ' is tested, so SLU counts under every NTC approach.
                    If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    If CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then
                        ' SLU_GEO under approccio1 is always accepted. Under approccio2 the answer
                        ' comes from a global flag, not from a fixed rule. Under any other
                        ' approach the code falls through to False.
                        If NOR_NTC_appro = ApprocciNTC.approccio1 Then Return True
                        If NOR_NTC_appro = ApprocciNTC.approccio2 Then
                            ' CAS1_Ssm_SI(ccas) picks which flag decides. For example, with
                            ' approccio2 and an SLU_GEO combination, the result is flag 5 when
                            ' CAS1_Ssm_SI is true and flag 6 when it is false.
                            If CAS1_Ssm_SI(ccas) Then
                                Return g_dp.ParGlo(0).ParBoolean(5)
                            Else
                                Return g_dp.ParGlo(0).ParBoolean(6)
                            End If
                        End If
                    End If
                End If
            Case TipoVerificaMuro.GeoScorrimentoNonDrenato
                ' Undrained sliding repeats the drained logic. This includes the FEM_temp_fndbloc
                ' exclusion and the flag 5 or 6 choice for SLU_GEO under approccio2.
                If FEM_temp_fndbloc Then Return False
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    If CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then
                        If NOR_NTC_appro = ApprocciNTC.approccio1 Then Return True
                        If NOR_NTC_appro = ApprocciNTC.approccio2 Then
                            If CAS1_Ssm_SI(ccas) Then
                                Return g_dp.ParGlo(0).ParBoolean(5)
                            Else
                                Return g_dp.ParGlo(0).ParBoolean(6)
                            End If
                        End If
                    End If
                End If
            ' Overturning ignores the approach entirely and accepts only SLU_EQU combinations,
            ' under either standard branch.
            Case TipoVerificaMuro.GeoRibaltamento
                If NOR_nor = NormativaUsata.EC Then
                    If CAS1_tipo(ccas) = tipo_cas.SLU_EQU Then Return True
                Else
                    If CAS1_tipo(ccas) = tipo_cas.SLU_EQU Then Return True
                End If
            Case TipoVerificaMuro.GeoStabilitaGlobale
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    ' Outside EC, global stability takes only SLU_GEO combinations, and only when
                    ' STB1_Ctr_num is positive. A plain SLU combination gives False here, unlike
                    ' most other ultimate checks. With STB1_Ctr_num equal to 0, every combination
                    ' gives False.
                    If CAS1_tipo(ccas) = tipo_cas.SLU_GEO AndAlso STB1_Ctr_num > 0 Then Return True
                End If
            ' The Dente check has no wall-type gate and uses the standard approach rule.
            Case TipoVerificaMuro.Dente
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                        If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End If
                End If
            Case TipoVerificaMuro.TiranteBulbo
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    ' Outside EC the anchor bulb check takes SLU only, whatever NOR_NTC_appro is.
                    ' TiranteAcciaio below also admits SLU_GEO under approccio1.
                    If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                End If
            ' The tie steel check follows the full approach rule in both branches.
            Case TipoVerificaMuro.TiranteAcciaio
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                        If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End If
                End If
            ' The three pile resistance checks below share one rule: SLU and SLU_GEO under
            ' approach 1, and SLU alone otherwise.
            Case TipoVerificaMuro.PaloResistenzaCompressione
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                        If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End If
                End If
            Case TipoVerificaMuro.PaloResistenzaTrazione
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                        If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End If
                End If
            Case TipoVerificaMuro.PaloResistenzaLaterale
                If NOR_nor = NormativaUsata.EC Then
                    Select Case NOR_EC_appro
                        Case ApprocciEC.approccio1
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Case ApprocciEC.approccio2
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        Case ApprocciEC.approccio3
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End Select
                Else
                    If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                        If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                    Else
                        If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                    End If
                End If
            ' The fixing-reinforcement checks for pull and shear run only for a_ca walls. For
            ' those walls they use the standard approach-based ultimate rule.
            Case TipoVerificaMuro.ArmaturaFissaggioTiro
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    If NOR_nor = NormativaUsata.EC Then
                        Select Case NOR_EC_appro
                            Case ApprocciEC.approccio1
                                If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                            Case ApprocciEC.approccio2
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                            Case ApprocciEC.approccio3
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End Select
                    Else
                        If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Else
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End If
                    End If
                End If
            Case TipoVerificaMuro.ArmaturaFissaggioTaglio
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    If NOR_nor = NormativaUsata.EC Then
                        Select Case NOR_EC_appro
                            Case ApprocciEC.approccio1
                                If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                            Case ApprocciEC.approccio2
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                            Case ApprocciEC.approccio3
                                If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End Select
                    Else
                        If NOR_NTC_appro = ApprocciNTC.approccio1 Then
                            If CAS1_tipo(ccas) = tipo_cas.SLU OrElse CAS1_tipo(ccas) = tipo_cas.SLU_GEO Then Return True
                        Else
                            If CAS1_tipo(ccas) = tipo_cas.SLU Then Return True
                        End If
                    End If
                End If
        End Select
        ' This is reached when no branch returned. That happens when the check kind has no Case, a
        ' gate on wall type or flag failed, or the combination type was not among those accepted.
        Return False
    End Function

End Module
End Namespace

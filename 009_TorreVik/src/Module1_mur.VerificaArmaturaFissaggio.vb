' For one load case of a reinforced-concrete wall, computes the demand on the stem section and the
' capacities and capacity/demand ratios of two reinforcement groups: the fixing bars (a) and the
' side stirrups (b). VerificaArmaturaFissaggio reads the section and forces at the second-to-last
' elevation. It sums the positive bar forces into a demand and splits that demand by section
' shape. It then computes the bar and stirrup capacities, using Eurocode or NTC formulas chosen by
' NOR_nor, and parameter set 0 or 1 chosen by the sign of PLT. Every result is stored in the icas
' slot of the RIS_AFis_ arrays.
Imports System
Imports System.Math
Imports System.Environment
Imports System.Windows.Forms.DialogResult


Imports MideVan.Gen
Imports MideVan.Gra3
Imports MideVan.Tool
Imports MideVan.Lng

Namespace TorreVik
Partial Module Module1_mur

#Region "PARAMETRI GEN UNO"

    '0=in cemento armato
    '1=prefabbricato in cemento armato
    '2=in laterizio
    '3=in pietra

#End Region


#Region "fe_armF_anccos"
#End Region


#Region "NORMATIVA"
#End Region

#Region "Materiali"
    'acciaio

#End Region

#Region "GENerali RISultati"
#End Region

#Region "Risultati Armatura di FISsaggio"
#End Region

    ''' <summary>
    ''' Writes only the icas slot of each RIS_AFis_ array. The method exits early, leaving that slot
    ''' as it was, for walls that are not a_ca or when the force lookup sets ires to 0.
    ''' </summary>
    Public Sub VerificaArmaturaFissaggio(ByVal icas As Integer)
        Dim pfd_Ec2 As p_calsez.pfd_classePrincipale.PfdEc2
        Dim pfd_mat08 As p_calsez.materialiCA08_funzioniedati.materiali08_dati

        If ESG1_tipo <> Tipo_Muro.a_ca Then
            Exit Sub
        End If

        pfd_Ec2 = New p_calsez.pfd_classePrincipale.PfdEc2(50, 200, 20, 4, 10)
        pfd_mat08 = New p_calsez.materialiCA08_funzioniedati.materiali08_dati

        Dim iElvV As Integer
        ' Uses the second-to-last elevation, so RIS_num_elv must be at least 2 or the index
        ' becomes negative.
        iElvV = RIS_num_elv - 2
        ' Fills pfd_Ec2 and pfd_mat08 with the stem section and materials at that height for case
        ' icas; Ec2_calcolodeformazioni below works on this data.
        ModuloCalcolo.prepara_pfd_fusto(RIS_quo_elv(iElvV), icas, pfd_Ec2, pfd_mat08)
        Dim PLT As Double
        Dim ierr As Integer
        Dim ires As Integer = 1
        Dim NnnV As Double
        Dim ivolta_concio As Integer
        Dim ivolta_superiore As Integer
        Dim ivolta_inferiore As Integer
        Dim TrazViva As Double
        ' Returns PLT, whose sign later selects parameter set 0 or 1, together with NnnV, TrazViva
        ' and ires. ParBoolean(28) is passed as the integer 1 or 0.
        FemLocale.fe3_SollecitazioniFustoDaQuota(RIS_quo_elv(iElvV), _
                                                 RIS_sol_elv_PDo(iElvV), _
                                                 IIf(g_dp.ParGlo(0).ParBoolean(28), 1, 0), _
                                                 PLT, _
                                                 NnnV, TrazViva, ires)
        If ires = 0 Then
            Exit Sub
        End If

        'fe_armFIs
        Dim r1 As Double = 0.0
        ' With no bars the loop is skipped and r1 stays 0.
        If (pfd_Ec2.nrofer_ec2 > 0) Then
            pfd_Ec2.Ec2_calcolodeformazioni(1)
            If (pfd_Ec2.errore_ec2 <> 0) Then
                ' A solver error marks the demand as infinite. The loop still runs, but adding
                ' finite positive values keeps r1 at PositiveInfinity.
                r1 = Double.PositiveInfinity
            End If
            Dim r2 As Integer = 0
            Dim ii As Integer
            For ii = r2 To pfd_Ec2.nrofer_ec2 - 1
                Dim rt As Double
                ' Stress times area for each bar; only positive products are added. For example,
                ' products of 300, -100 and 50 give r1 = 350.
                rt = pfd_Ec2.utl_sigmaFerro_(ii) * pfd_Ec2.afer_ec2(ii)
                If (rt > 0.0) Then r1 += rt
            Next
        End If

        ' A result of -1 means the height matched no segment, so the last segment is used instead.
        ivolta_concio = co3_concio_da_z_(RIS_quo_elv(iElvV), 0)
        If ivolta_concio = -1 Then
            ivolta_concio = ESG1_elev_conc_num - 1
        End If
        ivolta_superiore = ESG1_elev_punSez_sup(ivolta_concio)
        ivolta_inferiore = ESG1_elev_punSez_inf(ivolta_concio)

        ' Both shares start from the full demand: tspt feeds the a-ratios and ttag feeds the
        ' b-ratios.
        RIS_AFis_tspt(icas) = r1
        RIS_AFis_ttag(icas) = r1


        ' The lower section's shape sets the shares. T and inverted T halve tspt; double T
        ' quarters tspt and halves ttag; any other shape keeps r1 in both.
        Select Case se2_tipo(ivolta_inferiore)
            Case FormaSezione.T_Simmetrica
                RIS_AFis_tspt(icas) = RIS_AFis_tspt(icas) * 0.5
            Case FormaSezione.T_Rovescia_Simmetrica
                RIS_AFis_tspt(icas) = RIS_AFis_tspt(icas) * 0.5
            Case FormaSezione.T_Doppia_Simmetrica
                RIS_AFis_tspt(icas) = RIS_AFis_tspt(icas) * 0.25
                RIS_AFis_ttag(icas) = RIS_AFis_ttag(icas) * 0.5
        End Select

        'Armatura di fissaggio
        RIS_AFis_arm_a_r1(icas) = 0.0
        RIS_AFis_arm_a_r2(icas) = 0.0
        RIS_AFis_arm_a_Fstr(icas) = 0.0

        If PLT >= 0 Then
            ' First capacity is nb0·db0²·π/4·sqrt(fcd·fyd)·alfa. For example, 4 bars with db0 = 16
            ' give 4·201.06 = 804.2 before the strength factors are applied.
            RIS_AFis_arm_a_r1(icas) = fe_armF_anccos_arm_a_db0 * fe_armF_anccos_arm_a_db0 * PI / 4.0
            RIS_AFis_arm_a_r1(icas) *= fe_armF_anccos_arm_a_nb0
            If NOR_nor = NormativaUsata.EC Then
                RIS_AFis_arm_a_r1(icas) *= Sqrt(Module1.MAT1_EC_cls_fcd_fnd_() * MAT1_EC_acc_fyd)
            Else
                RIS_AFis_arm_a_r1(icas) *= Sqrt(Module1.MAT1_NTC_cls_fcd_fnd_() * MAT1_NTC_acc_fyd)
            End If
            RIS_AFis_arm_a_r1(icas) *= fe_armF_anccos_arm_a_alfa

            ' Second capacity uses the same bar area times fyd times beta, with no concrete term.
            RIS_AFis_arm_a_r2(icas) = fe_armF_anccos_arm_a_db0 * fe_armF_anccos_arm_a_db0 * PI / 4.0
            RIS_AFis_arm_a_r2(icas) *= fe_armF_anccos_arm_a_nb0
            If NOR_nor = NormativaUsata.EC Then
                RIS_AFis_arm_a_r2(icas) *= MAT1_EC_acc_fyd
            Else
                RIS_AFis_arm_a_r2(icas) *= MAT1_NTC_acc_fyd
            End If
            RIS_AFis_arm_a_r2(icas) *= fe_armF_anccos_arm_a_beta
        Else
            ' A negative PLT applies the same two formulas to the set 1 diameter and bar count.
            RIS_AFis_arm_a_r1(icas) = fe_armF_anccos_arm_a_db1 * fe_armF_anccos_arm_a_db1 * PI / 4.0
            RIS_AFis_arm_a_r1(icas) *= fe_armF_anccos_arm_a_nb1
            If NOR_nor = NormativaUsata.EC Then
                RIS_AFis_arm_a_r1(icas) *= Sqrt(Module1.MAT1_EC_cls_fcd_fnd_() * MAT1_EC_acc_fyd)
            Else
                RIS_AFis_arm_a_r1(icas) *= Sqrt(Module1.MAT1_NTC_cls_fcd_fnd_() * MAT1_NTC_acc_fyd)
            End If
            RIS_AFis_arm_a_r1(icas) *= fe_armF_anccos_arm_a_alfa

            RIS_AFis_arm_a_r2(icas) = fe_armF_anccos_arm_a_db1 * fe_armF_anccos_arm_a_db1 * PI / 4.0
            RIS_AFis_arm_a_r2(icas) *= fe_armF_anccos_arm_a_nb1
            If NOR_nor = NormativaUsata.EC Then
                RIS_AFis_arm_a_r2(icas) *= MAT1_EC_acc_fyd
            Else
                RIS_AFis_arm_a_r2(icas) *= MAT1_NTC_acc_fyd
            End If
            RIS_AFis_arm_a_r2(icas) *= fe_armF_anccos_arm_a_beta
        End If


        'Estensti armature laterali
        RIS_AFis_arm_b_rt(icas) = 0.0
        RIS_AFis_arm_b_dft(icas) = 0.0
        RIS_AFis_arm_b_rft(icas) = 0.0
        RIS_AFis_arm_b_Fstr(icas) = 0.0
        Dim a_staffa As Double = 0.0
        Dim s_staffa As Double = 0.0
        Dim bw_staffa As Double = 0.0
        Dim ds_staffa As Double = 0.0
        ' Passed as the thtcot argument to every shear routine below, alongside the fixed value
        ' 90.
        Dim thtcot As Double = 45.0
        Dim as_realeV As Double = 0.0

        If PLT >= 0 Then
            a_staffa = fe_armF_anccos_arm_b_ds0 * fe_armF_anccos_arm_b_ds0 * PI / 4.0
            a_staffa *= fe_armF_anccos_arm_b_nb0
            s_staffa = fe_armF_anccos_arm_b_ps0
            bw_staffa = fe_armF_anccos_arm_b_bw0
            ds_staffa = fe_armF_anccos_arm_b_d0
            as_realeV = fe_armF_anccos_arm_a_db0 * fe_armF_anccos_arm_a_db0 * PI / 4.0
            as_realeV *= fe_armF_anccos_arm_a_nb0
            ' Half the fixing-bar area of the chosen set; it gives the tie capacity rft below.
            as_realeV *= 0.5
        Else
            a_staffa = fe_armF_anccos_arm_b_ds1 * fe_armF_anccos_arm_b_ds1 * PI / 4.0
            a_staffa *= fe_armF_anccos_arm_b_nb1
            s_staffa = fe_armF_anccos_arm_b_ps1
            bw_staffa = fe_armF_anccos_arm_b_bw1
            ds_staffa = fe_armF_anccos_arm_b_d1
            as_realeV = fe_armF_anccos_arm_a_db1 * fe_armF_anccos_arm_a_db1 * PI / 4.0
            as_realeV *= fe_armF_anccos_arm_a_nb1
            as_realeV *= 0.5
        End If
        If NOR_nor = NormativaUsata.EC Then
            Dim rt1 As Double
            Dim rt2 As Double
            rt1 = MideVan.NorEC2p1v2010.SluTagArmVrds(Module1.MAT1_EC_cls_fck_fnd_, _
                                               Module1.MAT1_EC_cls_gammac_fnd_, _
                                               MAT1_EC_acc_fyk, _
                                               MAT1_EC_acc_gammaS, _
                                               a_staffa, _
                                               s_staffa, _
                                               bw_staffa, _
                                               ds_staffa, _
                                               90, _
                                               thtcot, _
                                               0.0)
            rt2 = MideVan.NorEC2p1v2010.SluTagArmVrdmax(Module1.MAT1_EC_cls_fck_fnd_, _
                                               Module1.MAT1_EC_cls_gammac_fnd_, _
                                               MAT1_EC_acc_fyk, _
                                               MAT1_EC_acc_gammaS, _
                                               a_staffa, _
                                               s_staffa, _
                                               bw_staffa, _
                                               ds_staffa, _
                                               90, _
                                               thtcot, _
                                               0.0)
            ' Shear capacity is the lower of the VRd,s and VRd,max results.
            RIS_AFis_arm_b_rt(icas) = Min(rt1, rt2)
            ' The stirrup demand is half of the ttag share.
            RIS_AFis_arm_b_dft(icas) = 0.5 * RIS_AFis_ttag(icas)

            RIS_AFis_arm_b_rft(icas) = as_realeV * MAT1_EC_acc_fyd
        Else
            Dim rt2 As Double
            Dim rt1 As Double
            ' NTC path: the concrete (Vrcd) and steel (Vrsd) shear capacities are computed, and
            ' the lower one governs below.
            rt1 = MideVan.NorNTC14gen08.SluTagArmVrcd(Module1.MAT1_NTC_cls_fck_fnd_, _
                                               Module1.MAT1_NTC_cls_gammac_fnd_, _
                                               bw_staffa, _
                                               ds_staffa, _
                                               90, _
                                               thtcot, _
                                               0)
            rt2 = MideVan.NorNTC14gen08.SluTagArmVrsd(MAT1_NTC_acc_fyk, _
                                               MAT1_NTC_acc_gammaS, _
                                               a_staffa, _
                                               s_staffa, _
                                               ds_staffa, _
                                               90, _
                                               thtcot)
            RIS_AFis_arm_b_rt(icas) = Min(rt1, rt2)
            RIS_AFis_arm_b_dft(icas) = 0.5 * RIS_AFis_ttag(icas)

            RIS_AFis_arm_b_rft(icas) = as_realeV * MAT1_NTC_acc_fyd
        End If


        'rapporto tra interre.
        RIS_AFis_arm_a_Fstr(icas) = Double.PositiveInfinity
        If fe_armF_anccos_arm_a_si = True Then
            If fe_armF_anccos_arm_a_alfa_si = True OrElse _
                fe_armF_anccos_arm_a_beta_si = True Then
                RIS_AFis_arm_a_Fstr(icas) = 0.0

                If fe_armF_anccos_arm_a_alfa_si = True AndAlso _
                    fe_armF_anccos_arm_a_beta_si = True Then
                    ' With both checks on, the weaker of r1 and r2 is divided by tspt. A zero tspt
                    ' gives PositiveInfinity for a positive capacity and NaN for a zero one.
                    RIS_AFis_arm_a_Fstr(icas) = _
                        Min(RIS_AFis_arm_a_r1(icas), RIS_AFis_arm_a_r2(icas)) _
                        / RIS_AFis_tspt(icas)
                ElseIf fe_armF_anccos_arm_a_alfa_si = True Then
                    RIS_AFis_arm_a_Fstr(icas) = _
                        RIS_AFis_arm_a_r1(icas) / RIS_AFis_tspt(icas)
                ElseIf fe_armF_anccos_arm_a_beta_si = True Then
                    RIS_AFis_arm_a_Fstr(icas) = _
                       RIS_AFis_arm_a_r2(icas) / RIS_AFis_tspt(icas)
                End If
            End If
        End If


        ' Same convention: the ratio stays infinite when arm_b_si is not set.
        RIS_AFis_arm_b_Fstr(icas) = Double.PositiveInfinity
        If fe_armF_anccos_arm_b_si = True Then
            Dim rb1 As Double
            Dim rb2 As Double
            ' Shear capacity over the ttag share.
            rb1 = RIS_AFis_arm_b_rt(icas) / RIS_AFis_ttag(icas)
            ' Because dft = 0.5·ttag, this ratio equals 2·rft/ttag. For example, rft = 100 and
            ' ttag = 80 give dft = 40 and rb2 = 2.5.
            rb2 = RIS_AFis_arm_b_rft(icas) / RIS_AFis_arm_b_dft(icas)
            ' The smaller ratio governs; a value below 1 means capacity is less than demand.
            RIS_AFis_arm_b_Fstr(icas) = Min(rb1, rb2)
        End If

    End Sub

End Module
End Namespace

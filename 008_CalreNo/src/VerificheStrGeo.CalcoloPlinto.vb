' Runs the structural checks of one foundation point indpm for one load case (indcas, indses) and
' keeps, in the record PL9_ver(indpm), the governing result for each direction xoy (0 or 1) and
' each side sxodx (0 or 1). The checks are flexure and shear of the footing, flexure of the lean
' slab around it, punching, and per-pile forces. Geometry is read from the PL1_ arrays through
' PL1_puntat_plinto and PL1_puntat_bicch. The store rules differ by check. Flexure and slab
' flexure store a result only on the first useful case with indses = 0, or when the new safety
' factor is strictly lower than the stored one. Punching stores on the first useful case, or when
' its new value improves on the stored one (lower factor in one branch, higher action in the
' other). Each check therefore has to be called first with primoCasoUtileStr and indses = 0, which
' seeds the slot that later calls compare against.
Partial Module VerificheStrGeo

    Public Sub CalcoloPlintoFlessione(ByVal indpm As Integer, ByVal xoy As Integer, ByVal sxodx As Integer, ByVal indcas As Integer, ByVal indses As Integer)
        Dim b As Double, a As Double, d As Double
        Dim FEd, Fpl, DZ, Dy As Double
        Dim Taglio_pl, Taglio_pl_rid As Double

        ' b, a, d, FEd, DZ and Dy are declared here without values and get them only through these
        ' two calls, so both must run before anything below. d is passed on to the second call.
        Call CalcolaGeometrieXverifiche(indpm, xoy, b, a, d)
        Call CalcolaGeometrieXverifiche_Pil(indpm, xoy, sxodx, d, FEd, DZ, Dy)
        ' Footings on piles take the action at the section (Fpl, Taglio_pl, Taglio_pl_rid) from
        ' the pile routine. All other footings build it from the soil reaction, their own weight
        ' and the fill weight.
        If PuntoMagliaSuPali(indpm) = True Then
            Call CalcolaReazionePali(indpm, indcas, indses, b, FEd, DZ, Dy, xoy, sxodx, Fpl, Taglio_pl, Taglio_pl_rid)
        Else
            Dim N As Double, Mx As Double, My As Double, Peso_Plinto As Double, Taglix As Double, Tagliay As Double
            Dim Peso_Reinterro As Double


            ' The slot order here is N, My, Mx with code 2. CalcoloSMagroneFlessione passes Mx
            ' before My and uses code 1.
            Call SollTotali(indcas, indses, indpm, 2, N, My, Mx, Taglix, Tagliay)

            ' Both the concrete weight and the fill weight are scaled by the same load-case
            ' coefficient PL2_coeffMolt(indcas).
            Peso_Plinto = PesoPlinto(indpm, PL11_ConsideraPPcls) * PL2_coeffMolt(indcas)
            Peso_Reinterro = PesoReinterro(indpm, PL11_ConsideraPPreinterro) * PL2_coeffMolt(indcas)

            Dim Mx_pp_pl As Double = 0
            Dim Mx_pp_pl_pil As Double = 0

            ' This is the length from the section to the outer edge on the chosen side. Side 0
            ' adds the section offset to half the width and side 1 subtracts it. Example: b = 200
            ' and DZ = 30 give 130 on side 0 and 70 on side 1. The _pil length uses Dy the same
            ' way.
            If sxodx = 0 Then
                Mx_pp_pl = (0.5 * b) + DZ
                Mx_pp_pl_pil = (0.5 * b) + Dy
            Else
                Mx_pp_pl = (0.5 * b) - DZ
                Mx_pp_pl_pil = (0.5 * b) - Dy
            End If

            Dim Mx_pp_pl_sx As Double
            Dim Mx_pp_pr_sx As Double
            Dim Mx_pp_pl_dx As Double
            Dim Mx_pp_pr_dx As Double

            ' Each weight is shared in proportion to the fraction of the plan width lying beyond
            ' the section. Example: Peso_Plinto = 40, length 130 and b = 200 give 40 × 130 / 200 =
            ' 26.
            Mx_pp_pl_sx = (Peso_Plinto * Mx_pp_pl) / b
            Mx_pp_pr_sx = (Peso_Reinterro * Mx_pp_pl) / b

            ' A section at or past either edge leaves no overhang, so its weight shares drop to
            ' zero. The test checks both edges whatever the side.
            If DZ <= -0.5 * b OrElse DZ >= 0.5 * b Then
                Mx_pp_pl_sx = 0
                Mx_pp_pr_sx = 0
            End If

            Mx_pp_pl_dx = (Peso_Plinto * Mx_pp_pl_pil) / b
            Mx_pp_pr_dx = (Peso_Reinterro * Mx_pp_pl_pil) / b

            ' The same edge rule applies to the shear section at Dy, which sets the shares
            ' subtracted from the shear at the end of this branch.
            If Dy <= -0.5 * b OrElse Dy >= 0.5 * b Then
                Mx_pp_pl_dx = 0
                Mx_pp_pr_dx = 0
            End If

            Dim a_soll As Double, Sigma_terr As Double
            ' The axial force times d is added to the moment for the chosen direction: Mx for xoy
            ' = 0, My otherwise. CalcolaReazioneTerreno then returns Sigma_terr, a_soll and
            ' Taglio_pl for the chosen side.
            If xoy = 0 Then
                Mx = Mx + N * d
                Call CalcolaReazioneTerreno(b, a, DZ, Dy, sxodx, N, Mx, Sigma_terr, a_soll, Taglio_pl)
            Else
                My = My + N * d
                Call CalcolaReazioneTerreno(b, a, DZ, Dy, sxodx, N, My, Sigma_terr, a_soll, Taglio_pl)
            End If

            ' The soil action is reduced by the weight share times half its lever. Example: shares
            ' 26 + 13 and length 130 give 39 × 65 = 2535 subtracted. Taglio_pl_rid is set to 0
            ' here, so the soil branch never takes the reduced-shear path below.
            Fpl = Sigma_terr * a_soll
            Fpl = Fpl - ((Mx_pp_pl_sx + Mx_pp_pr_sx) * (0.5 * Mx_pp_pl))
            Taglio_pl = Taglio_pl - (Mx_pp_pl_dx + Mx_pp_pr_dx)
            Taglio_pl_rid = 0
        End If


        ' The sixth argument is 0 for the first resistance and 1 for the second. Fs_flex further
        ' down uses the second when Fpl is negative and the first otherwise.
        Dim Mres As Double = CalcolaMomentoResistente(indpm, DZ, xoy, sxodx, 0, indcas)
        Dim Mres_neg As Double = CalcolaMomentoResistente(indpm, DZ, xoy, sxodx, 1, indcas)
        Dim Fpl_Taglio, Fpl_Taglio_rid, tagres_no_rid, Arm_rid, Arm_nrid As Double
        Dim Taglio_resistente_CLS As Double  '<--NTC2008
        ' The PL5_/PL4_ flags choose how the shear action and resistance are paired. In the first
        ' and third branches Taglio_pl is compared directly with the returned resistance. In the
        ' second, Taglio_pl is divided by the first value returned by CalcolaTaglioResistente and
        ' compared with PL4_DM_cls_tauC0(0). If no flag matches, every shear value stays 0.
        If (PL5_DM_ok = True And PL4_DM_SLU_ok = True) Or PL5_EC_ok = True Then
            Fpl_Taglio = Taglio_pl
            Fpl_Taglio_rid = 0
            Call CalcolaTaglioResistente(indpm, Dy, xoy, Taglio_resistente_CLS, tagres_no_rid)
        ElseIf PL5_DM_ok = True And PL4_DM_TA_ok = True Then
            Call CalcolaTaglioResistente(indpm, Dy, xoy, Arm_nrid, Arm_rid)
            Fpl_Taglio = Taglio_pl / Arm_nrid
            Taglio_resistente_CLS = PL4_DM_cls_tauC0(0)
            Fpl_Taglio_rid = 0
            tagres_no_rid = 0
        ElseIf PL5_NTC_ok = True Then '<--NTC 2008
            Fpl_Taglio = Taglio_pl
            Fpl_Taglio_rid = Taglio_pl_rid

            Call CalcolaTaglioResistente(indpm, Dy, xoy, Taglio_resistente_CLS, tagres_no_rid)
            ' When PL11_ozpC_ridTagApp is 0, the reduced action and the unreduced resistance are
            ' zeroed, which forces the plain ratio in the shear factor below.
            If PL11_ozpC_ridTagApp = 0 Then
                Fpl_Taglio_rid = 0
                tagres_no_rid = 0
            End If
        End If


        Dim Fs_flex As Double
        ' The value 9999 stands for a flexure check that does not govern here. Since a lower
        ' factor replaces a higher one, it is stored only on the first useful case.
        If PlintoZoppo(indpm, xoy, sxodx) = True Then
            Fs_flex = 9999
        Else
            ' Under Double division, Fpl = 0 yields an infinite factor (NaN if the resistance is
            ' also 0) rather than an exception.
            If Fpl < 0 Then
                Fs_flex = Mres_neg / Fpl
            Else
                Fs_flex = Mres / Fpl
            End If
        End If

        Dim Fs_tag_x, Fs_tag_rid_x, Fs_tag_nrid_x As Double

        Fs_tag_x = 9999
        ' The reduced check is used only when the unreduced resistance is positive and the reduced
        ' action is non-zero; the result is the smaller of the two ratios. Example: 120 / 40 = 3
        ' and 90 / 60 = 1.5, so Fs_tag_x = 1.5.
        If tagres_no_rid > 0 AndAlso Math.Abs(Fpl_Taglio_rid) > 0 Then
            Fs_tag_rid_x = Math.Abs(Taglio_resistente_CLS / Fpl_Taglio_rid)
            Fs_tag_nrid_x = Math.Abs(tagres_no_rid / Fpl_Taglio)
            Fs_tag_x = Math.Min(Fs_tag_rid_x, Fs_tag_nrid_x)
        Else
            Fs_tag_x = Math.Abs(Taglio_resistente_CLS / Fpl_Taglio)
        End If
        Dim Ris_ok As Boolean = False
        ' The first useful case with indses = 0 always overwrites the slot. Later calls overwrite
        ' it only if the flexure factor is strictly lower than the stored one for the same
        ' direction and side, so ties keep the earlier case. The shear factor is stored along with
        ' it but never decides.
        If indcas = PL9_ver(indpm).primoCasoUtileStr And indses = 0 Then
            Ris_ok = True
        Else
            If xoy = 0 Then
                If sxodx = 0 Then
                    If Fs_flex < PL9_ver(indpm).flex_mom_fs_x_sx Then
                        Ris_ok = True
                    End If
                Else
                    If Fs_flex < PL9_ver(indpm).flex_mom_fs_x_dx Then
                        Ris_ok = True
                    End If
                End If
            Else
                If sxodx = 0 Then
                    If Fs_flex < PL9_ver(indpm).flex_mom_fs_y_sx Then
                        Ris_ok = True
                    End If
                Else
                    If Fs_flex < PL9_ver(indpm).flex_mom_fs_y_dx Then
                        Ris_ok = True
                    End If
                End If
            End If
        End If

        ' Values of xoy or sxodx other than 0 or 1 write nothing. DZ is stored as the moment
        ' section position and Dy as the shear section position.
        If Ris_ok = True Then
            If xoy = 0 Then
                If sxodx = 0 Then
                    PL9_ver(indpm).flex_ic_x_sx = indcas
                    PL9_ver(indpm).flex_is_x_sx = indses
                    PL9_ver(indpm).xsez_x_sxMom = DZ
                    PL9_ver(indpm).xsez_x_sxTag = Dy
                    PL9_ver(indpm).flex_mom_fs_x_sx = Fs_flex
                    PL9_ver(indpm).momag_x_sx = Fpl
                    PL9_ver(indpm).momres_x_sx_pos = Mres
                    PL9_ver(indpm).momres_x_sx_neg = Mres_neg
                    PL9_ver(indpm).flex_tag_fs_x_sx = Fs_tag_x
                    PL9_ver(indpm).tagag_x_sx = Fpl_Taglio
                    PL9_ver(indpm).tagres_x_sx = Taglio_resistente_CLS
                    PL9_ver(indpm).tagag_rid_x_sx = Fpl_Taglio_rid
                    PL9_ver(indpm).tagres_nrid_x_sx = tagres_no_rid
                ElseIf sxodx = 1 Then
                    PL9_ver(indpm).flex_ic_x_dx = indcas
                    PL9_ver(indpm).flex_is_x_dx = indses
                    PL9_ver(indpm).xsez_x_dxMom = DZ
                    PL9_ver(indpm).xsez_x_dxTag = Dy
                    PL9_ver(indpm).flex_mom_fs_x_dx = Fs_flex
                    PL9_ver(indpm).momag_x_dx = Fpl
                    PL9_ver(indpm).momres_x_dx_pos = Mres
                    PL9_ver(indpm).momres_x_dx_neg = Mres_neg
                    PL9_ver(indpm).flex_tag_fs_x_dx = Fs_tag_x
                    PL9_ver(indpm).tagag_x_dx = Fpl_Taglio
                    PL9_ver(indpm).tagres_x_dx = Taglio_resistente_CLS
                    PL9_ver(indpm).tagag_rid_x_dx = Fpl_Taglio_rid
                    PL9_ver(indpm).tagres_nrid_x_dx = tagres_no_rid
                End If

            ElseIf xoy = 1 Then
                If sxodx = 0 Then
                    PL9_ver(indpm).flex_ic_y_sx = indcas
                    PL9_ver(indpm).flex_is_y_sx = indses
                    PL9_ver(indpm).xsez_y_sxMom = DZ
                    PL9_ver(indpm).xsez_y_sxTag = Dy
                    PL9_ver(indpm).flex_mom_fs_y_sx = Fs_flex
                    PL9_ver(indpm).momag_y_sx = Fpl
                    PL9_ver(indpm).momres_y_sx_pos = Mres
                    PL9_ver(indpm).momres_y_sx_neg = Mres_neg
                    PL9_ver(indpm).flex_tag_fs_y_sx = Fs_tag_x
                    PL9_ver(indpm).tagag_y_sx = Fpl_Taglio
                    PL9_ver(indpm).tagres_y_sx = Taglio_resistente_CLS
                    PL9_ver(indpm).tagag_rid_y_sx = Fpl_Taglio_rid
                    PL9_ver(indpm).tagres_nrid_y_sx = tagres_no_rid
                ElseIf sxodx = 1 Then
                    PL9_ver(indpm).flex_ic_y_dx = indcas
                    PL9_ver(indpm).flex_is_y_dx = indses
                    PL9_ver(indpm).xsez_y_dxMom = DZ
                    PL9_ver(indpm).xsez_y_dxTag = Dy
                    PL9_ver(indpm).flex_mom_fs_y_dx = Fs_flex
                    PL9_ver(indpm).momag_y_dx = Fpl
                    PL9_ver(indpm).momres_y_dx_pos = Mres
                    PL9_ver(indpm).momres_y_dx_neg = Mres_neg
                    PL9_ver(indpm).flex_tag_fs_y_dx = Fs_tag_x
                    PL9_ver(indpm).tagag_y_dx = Fpl_Taglio
                    PL9_ver(indpm).tagres_y_dx = Taglio_resistente_CLS
                    PL9_ver(indpm).tagag_rid_y_dx = Fpl_Taglio_rid
                    PL9_ver(indpm).tagres_nrid_y_dx = tagres_no_rid
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True when the pier leaves less than 5 units of clear distance to the footing edge on
    ''' the side being checked. b is the footing side along the check direction, d is the offset of
    ''' the pier axis from the footing centre, and c is the pier size. Footing types other than the
    ''' two listed leave b and d at 0.
    ''' </summary>
    Private Function PlintoZoppo(ByVal indpm As Integer, ByVal xoy As Integer, ByVal sxodx As Integer) As Boolean
        Dim a As Double, b As Double, c As Double, d As Double

        Select Case PL1_tipo_plinto(indpm)

            Case tipo_plinto.quadrato
                If xoy = 0 Then
                    b = PL1_pl_quad_B(PL1_puntat_plinto(indpm))
                    a = PL1_pl_quad_A(PL1_puntat_plinto(indpm))
                    d = 0.5 * PL1_pl_quad_B(PL1_puntat_plinto(indpm)) - PL1_pl_quad_d(PL1_puntat_plinto(indpm))
                Else
                    b = PL1_pl_quad_A(PL1_puntat_plinto(indpm))
                    a = PL1_pl_quad_B(PL1_puntat_plinto(indpm))
                    d = 0.5 * PL1_pl_quad_A(PL1_puntat_plinto(indpm)) - PL1_pl_quad_f(PL1_puntat_plinto(indpm))
                End If

            Case tipo_plinto.rettangolare
                If xoy = 0 Then
                    b = PL1_pl_rett_B(PL1_puntat_plinto(indpm))
                    a = PL1_pl_rett_A(PL1_puntat_plinto(indpm))
                    d = 0.5 * PL1_pl_rett_B(PL1_puntat_plinto(indpm)) - PL1_pl_rett_d(PL1_puntat_plinto(indpm))
                Else
                    b = PL1_pl_rett_A(PL1_puntat_plinto(indpm))
                    a = PL1_pl_rett_B(PL1_puntat_plinto(indpm))
                    d = 0.5 * PL1_pl_rett_A(PL1_puntat_plinto(indpm)) - PL1_pl_rett_f(PL1_puntat_plinto(indpm))
                End If
        End Select

        ' A rotation of π/2 or 3π/2 in absolute value swaps the direction used to pick the pier
        ' size. Only exact floating-point equality matches. The swap happens after b and d are
        ' read, so it affects only c. xoy and sxodx are ByVal, so the caller's values do not
        ' change.
        If Math.Abs(PL1_rotaz_bicch(indpm)) = Math.PI / 2 Or Math.Abs(PL1_rotaz_bicch(indpm)) = 3 * Math.PI / 2 Then
            If xoy = 0 Then
                xoy = 1
            Else
                xoy = 0
            End If
        End If
        ' Only a rotation of -π/2 or +3π/2 also flips the side, which matters for the edge test at
        ' the end.
        If PL1_rotaz_bicch(indpm) = -Math.PI / 2 Or PL1_rotaz_bicch(indpm) = 3 * Math.PI / 2 Then
            If sxodx = 0 Then
                sxodx = 1
            Else
                sxodx = 0
            End If
        End If

        ' For the rectangular, tapered and free-form piers, both side branches pick the same
        ' value, so only the direction affects c. Pier types not listed leave c at 0.
        Select Case PL1_tipo_bicch(indpm)

            Case tipo_bicch.pil_quadrato
                c = PL1_pil_quad_A(PL1_puntat_bicch(indpm))

            Case tipo_bicch.pil_rettangolare
                If sxodx = 0 Then
                    If xoy = 0 Then
                        c = PL1_pil_rett_A(PL1_puntat_bicch(indpm))
                    Else
                        c = PL1_pil_rett_B(PL1_puntat_bicch(indpm))
                    End If
                Else
                    If xoy = 0 Then
                        c = PL1_pil_rett_A(PL1_puntat_bicch(indpm))
                    Else
                        c = PL1_pil_rett_B(PL1_puntat_bicch(indpm))
                    End If
                End If


            Case tipo_bicch.pil_circolare
                c = PL1_pil_circ_A(PL1_puntat_bicch(indpm))

            Case tipo_bicch.rastremato
                If sxodx = 0 Then
                    If xoy = 0 Then
                        c = PL1_bc_rastr_A(PL1_puntat_bicch(indpm))
                    Else
                        c = PL1_bc_rastr_B(PL1_puntat_bicch(indpm))
                    End If
                Else
                    If xoy = 0 Then
                        c = PL1_bc_rastr_A(PL1_puntat_bicch(indpm))
                    Else
                        c = PL1_bc_rastr_B(PL1_puntat_bicch(indpm))
                    End If
                End If


            Case tipo_bicch.pil_formaLibera
                If sxodx = 0 Then
                    If xoy = 0 Then
                        c = PL1_pil_flib_bas(PL1_puntat_bicch(indpm))
                    Else
                        c = PL1_pil_flib_alt(PL1_puntat_bicch(indpm))
                    End If
                Else
                    If xoy = 0 Then
                        c = PL1_pil_flib_bas(PL1_puntat_bicch(indpm))
                    Else
                        c = PL1_pil_flib_alt(PL1_puntat_bicch(indpm))
                    End If
                End If
        End Select

        ' A negative offset can flag only side 0 and a positive or zero one only side 1. Example:
        ' b = 200, d = -30 and c = 60 give 100 - 30 - 30 = 40, which is not flagged, while c = 140
        ' gives 0, which is flagged.
        If d < 0 Then
            If sxodx = 0 Then
                If (b * 0.5 - Math.Abs(d) - c * 0.5) < 5 Then
                    Return True
                End If
            Else
                Return False
            End If
        Else
            If sxodx = 1 Then
                If (b * 0.5 - Math.Abs(d) - c * 0.5) < 5 Then
                    Return True
                End If
            Else
                Return False
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Checks flexure of the lean slab that projects beyond the footing. The plan is widened by
    ''' twice the slab width, and the section sits at the footing edge on the chosen side. Example:
    ''' side 200 and slab width 20 give b = 240 and a section at -120 + 20 = -100 on side 0.
    ''' </summary>
    Public Sub CalcoloSMagroneFlessione(ByVal indpm As Integer, ByVal xoy As Integer, ByVal sxodx As Integer, ByVal indcas As Integer, ByVal indses As Integer)
        Dim b As Double, a As Double
        Dim H_magr, d_magr_x_lato_M As Double
        Dim indpiecol As Integer = PL1_puntat_plinto(indpm)
        Dim Nor, Mx, My, Tagx, Tagy As Double
        Dim Fs_flex, Mres_mag, Fpl_mag, Fs_flex_pos, Fs_flex_neg, Fs_flex_pos_y, Fs_flex_neg_y As Double
        Dim ris_ok As Boolean

        Select Case PL1_tipo_plinto(indpm)
            Case tipo_plinto.quadrato
                If xoy = 0 Then
                    b = PL1_pl_quad_B(indpiecol) + (2 * PL1_pl_quad_magrS_largh(indpiecol))
                    a = PL1_pl_quad_A(indpiecol) + (2 * PL1_pl_quad_magrS_largh(indpiecol))
                Else
                    b = PL1_pl_quad_A(indpiecol) + (2 * PL1_pl_quad_magrS_largh(indpiecol))
                    a = PL1_pl_quad_B(indpiecol) + (2 * PL1_pl_quad_magrS_largh(indpiecol))
                End If
                H_magr = PL1_pl_quad_magrS_spess(indpiecol)
                If sxodx = 0 Then
                    d_magr_x_lato_M = -0.5 * b + PL1_pl_quad_magrS_largh(indpiecol)
                ElseIf sxodx = 1 Then
                    d_magr_x_lato_M = 0.5 * b - PL1_pl_quad_magrS_largh(indpiecol)
                End If
            Case tipo_plinto.rettangolare
                If xoy = 0 Then
                    b = PL1_pl_rett_B(indpiecol) + (2 * PL1_pl_rett_magrS_largh(indpiecol))
                    a = PL1_pl_rett_A(indpiecol) + (2 * PL1_pl_rett_magrS_largh(indpiecol))
                Else
                    b = PL1_pl_rett_A(indpiecol) + (2 * PL1_pl_rett_magrS_largh(indpiecol))
                    a = PL1_pl_rett_B(indpiecol) + (2 * PL1_pl_rett_magrS_largh(indpiecol))
                End If
                H_magr = PL1_pl_rett_magrS_spess(indpiecol)
                If sxodx = 0 Then
                    d_magr_x_lato_M = -0.5 * b + PL1_pl_rett_magrS_largh(indpiecol)
                ElseIf sxodx = 1 Then
                    d_magr_x_lato_M = 0.5 * b - PL1_pl_rett_magrS_largh(indpiecol)
                End If
        End Select
        ' These geometry fields are written on every call, whether or not the result below is
        ' stored.
        PL9_ver(indpm).pm_H_magr = H_magr
        PL9_ver(indpm).pm_b_x_magr = b
        PL9_ver(indpm).pm_b_Y_magr = a

        Call SollTotali(indcas, indses, indpm, 1, Nor, Mx, My, Tagx, Tagy)

        Dim a_soll_mensola, Fpl_mensola As Double
        ' The pairing here is the opposite of the footing flexure check: xoy = 0 uses My and xoy =
        ' 1 uses Mx.
        If xoy = 0 Then
            Call CalcolaReazioneTerreno_magr(b, a, d_magr_x_lato_M, sxodx, Nor, My, a_soll_mensola, Fpl_mensola)
        Else
            Call CalcolaReazioneTerreno_magr(b, a, d_magr_x_lato_M, sxodx, Nor, Mx, a_soll_mensola, Fpl_mensola)
        End If

        Fpl_mag = Fpl_mensola * a_soll_mensola

        ' Only resistance option 0 is requested here, and every factor computed below equals
        ' Mres_mag / Fpl_mag whatever the sign of the action. The four names only pick which
        ' PL9_ver field receives the value.
        Mres_mag = CalcolaMomentoResistente_Magr(indpm, d_magr_x_lato_M, xoy, 0)
        Fs_flex_pos = Mres_mag / Fpl_mag
        Fs_flex_neg = Mres_mag / Fpl_mag
        Fs_flex_pos_y = Mres_mag / Fpl_mag
        Fs_flex_neg_y = Mres_mag / Fpl_mag

        Select Case Fpl_mag
            Case Is < 0
                Fs_flex = Mres_mag / Fpl_mag
            Case Else
                Fs_flex = Mres_mag / Fpl_mag
        End Select

        ' This is the same seed-or-lower rule as the footing flexure check, compared against the
        ' _magr factors.
        ris_ok = False
        If indcas = PL9_ver(indpm).primoCasoUtileStr And indses = 0 Then
            ris_ok = True
        Else
            If xoy = 0 Then
                If sxodx = 0 Then
                    If Fs_flex < PL9_ver(indpm).flex_mom_fs_x_sx_magr Then
                        ris_ok = True
                    End If
                Else
                    If Fs_flex < PL9_ver(indpm).flex_mom_fs_x_dx_magr Then
                        ris_ok = True
                    End If
                End If
            Else
                If sxodx = 0 Then
                    If Fs_flex < PL9_ver(indpm).flex_mom_fs_y_sx_magr Then
                        ris_ok = True
                    End If
                Else
                    If Fs_flex < PL9_ver(indpm).flex_mom_fs_y_dx_magr Then
                        ris_ok = True
                    End If
                End If
            End If
        End If

        ' flex_ic_ and flex_is_ are the same fields written by CalcoloPlintoFlessione, so
        ' whichever check stored last owns the recorded case indices.
        If ris_ok = True Then
            If xoy = 0 Then
                If sxodx = 0 Then
                    PL9_ver(indpm).flex_ic_x_sx = indcas
                    PL9_ver(indpm).flex_is_x_sx = indses
                    PL9_ver(indpm).flex_mom_fs_x_sx_magr = Fs_flex_pos
                    PL9_ver(indpm).momag_x_sx_magr = Fpl_mag
                    PL9_ver(indpm).momres_x_sx_magr = Mres_mag
                ElseIf sxodx = 1 Then
                    PL9_ver(indpm).flex_ic_x_dx = indcas
                    PL9_ver(indpm).flex_is_x_dx = indses
                    PL9_ver(indpm).flex_mom_fs_x_dx_magr = Fs_flex_neg
                    PL9_ver(indpm).momag_x_dx_magr = Fpl_mag
                    PL9_ver(indpm).momres_x_dx_magr = Mres_mag
                End If

            ElseIf xoy = 1 Then
                If sxodx = 0 Then
                    PL9_ver(indpm).flex_ic_y_sx = indcas
                    PL9_ver(indpm).flex_is_y_sx = indses
                    PL9_ver(indpm).flex_mom_fs_y_sx_magr = Fs_flex_pos_y
                    PL9_ver(indpm).momag_y_sx_magr = Fpl_mag
                    PL9_ver(indpm).momres_y_sx_magr = Mres_mag
                ElseIf sxodx = 1 Then
                    PL9_ver(indpm).flex_ic_y_dx = indcas
                    PL9_ver(indpm).flex_is_y_dx = indses
                    PL9_ver(indpm).flex_mom_fs_y_dx_magr = Fs_flex_neg_y
                    PL9_ver(indpm).momag_y_dx_magr = Fpl_mag
                    PL9_ver(indpm).momres_y_dx_magr = Mres_mag
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Under the DM flag, the check stores the case with the lowest ratio vEd / vRd; a vRd of zero
    ''' or below gives +Infinity. Under the EC or NTC flag, it stores the case with the largest Vpd
    ''' and records whether beta × Vpd ≤ Vpu. Example: beta 1.15, Vpd 400 and Vpu 500 give 460 ≤
    ''' 500, so the check passes.
    ''' </summary>
    Public Sub CalcoloPlintoPunzonamento(ByVal indpm As Integer, ByVal Nor As Double, ByVal indcas As Integer, ByVal indses As Integer)
        Dim vEd, vRd, Vpd As Double
        Dim Fs_punz, Vpu As Double

        If PL5_DM_ok = True Then
            Call VerificaPunzDM(indpm, Nor, vEd, vRd, indcas, indses)
            If vRd <= 0 Then
                Fs_punz = [Double].PositiveInfinity
            Else
                Fs_punz = vEd / vRd
            End If

            If indcas = PL9_ver(indpm).primoCasoUtileStr And indses = 0 OrElse Fs_punz < PL9_ver(indpm).punz_dm_fs Then
                PL9_ver(indpm).punz_dm_fs = Fs_punz
                PL9_ver(indpm).punz_dm_Fpunz = vRd
                PL9_ver(indpm).punz_dm_Fcls = vEd
                PL9_ver(indpm).punz_ic = indcas
                PL9_ver(indpm).punz_is = indses
            End If
        ElseIf PL5_EC_ok = True Or PL5_NTC_ok Then
            Call VerificaPunzEC2(indpm, Nor, Vpd, Vpu, indcas, indses)
            ' Values of Vpd below 0.001 are clamped to zero before the comparison, so tiny actions
            ' cannot displace a stored case.
            If Vpd < 0.001 Then Vpd = 0
            If indcas = PL9_ver(indpm).primoCasoUtileStr And indses = 0 OrElse Vpd > PL9_ver(indpm).punz_ec_Vpd Then
                If CalcolaBeta(indpm, indcas, indses) * Vpd <= Vpu Then
                    PL9_ver(indpm).punz_ec_ok = True
                Else
                    PL9_ver(indpm).punz_ec_ok = False
                End If
                PL9_ver(indpm).punz_ec_Vpd = Vpd
                PL9_ver(indpm).punz_ec_Vpu = Vpu
                PL9_ver(indpm).punz_ec_beta = CalcolaBeta(indpm, indcas, indses)
                PL9_ver(indpm).punz_ic = indcas
                PL9_ver(indpm).punz_is = indses
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False when the footing type gives no piles, when the type is not one of the two
    ''' listed, or when ImpostaPalisol fails. Otherwise it runs the pile solver and stores each
    ''' pile's forces for this load case in the arrays indexed (indcas, indses, pile).
    ''' </summary>
    Public Function CalcoloSollPali(ByVal msg As MideVan.IMsgEsecuzione, ByVal ipm As Integer, ByVal Nor As Double, ByVal Momx As Double, ByVal Momy As Double, ByVal Tagx As Double, ByVal Tagy As Double, ByVal indcas As Integer, ByVal indses As Integer) As Boolean
        Dim ris As Boolean
        Dim num_pali_plinto, i As Integer
        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato
                num_pali_plinto = PL10_quad_num_paliplinto(PL1_puntat_plinto(ipm))
            Case tipo_plinto.rettangolare
                num_pali_plinto = PL10_rett_num_paliplinto(PL1_puntat_plinto(ipm))
        End Select
        If num_pali_plinto <= 0 Then
            Return False
        End If
        Dim palisol As MideVan.ProGeo.ModPaliSol = New MideVan.ProGeo.ModPaliSol()
        ris = ImpostaPalisol(palisol, ipm, Nor, Momx, Momy, Tagx, Tagy)
        If ris = False Then
            Return False
        End If
        palisol.Calcola(msg.ErrAscoltatoreEsteso)
        ' Both six-component vectors are reused for every pile, so each value has to be copied out
        ' before the next call.
        Dim sol As MideVan.MatVettore = New MideVan.MatVettore(6)
        Dim spost As MideVan.MatVettore = New MideVan.MatVettore(6)
        For i = 0 To num_pali_plinto - 1
            palisol.Risultati.RisultatiPalo(i, 0, sol, spost)
            ' RisultatiPalo fills its third vector with displacements and its fourth with actions,
            ' so spost holds the forces here.
            ' Component mapping: 0 normal force, 1 shear y, 2 shear x, 4 moment y, 5 moment x.
            PL9_ver(ipm).pali_calc(indcas, indses, i) = True
            PL9_ver(ipm).pali_Norm(indcas, indses, i) = spost.Ele(0)
            PL9_ver(ipm).pali_Momx(indcas, indses, i) = spost.Ele(5)
            PL9_ver(ipm).pali_Momy(indcas, indses, i) = spost.Ele(4)
            PL9_ver(ipm).pali_Tagx(indcas, indses, i) = spost.Ele(2)
            PL9_ver(ipm).pali_Tagy(indcas, indses, i) = spost.Ele(1)
        Next
        ' Both the Max and the min slots receive entry 0 of each result series. Rotations are
        ' converted from radians to degrees: 0.01 rad becomes about 0.573.
        PL9_ver(ipm).pali_NMax_sz(indcas, indses) = palisol.Risultati.SpostW(0)
        PL9_ver(ipm).pali_Nmin_sz(indcas, indses) = palisol.Risultati.SpostW(0)
        PL9_ver(ipm).pali_TxMax_sx(indcas, indses) = palisol.Risultati.SpostU(0)
        PL9_ver(ipm).pali_Txmin_sx(indcas, indses) = palisol.Risultati.SpostU(0)
        PL9_ver(ipm).pali_TyMax_sy(indcas, indses) = palisol.Risultati.SpostV(0)
        PL9_ver(ipm).pali_Tymin_sy(indcas, indses) = palisol.Risultati.SpostV(0)
        PL9_ver(ipm).pali_MxMax_rx(indcas, indses) = palisol.Risultati.SpostRotX(0) * 180.0 / Math.PI
        PL9_ver(ipm).pali_Mxmin_rx(indcas, indses) = palisol.Risultati.SpostRotX(0) * 180.0 / Math.PI
        PL9_ver(ipm).pali_MyMax_ry(indcas, indses) = palisol.Risultati.SpostRotY(0) * 180.0 / Math.PI
        PL9_ver(ipm).pali_Mymin_ry(indcas, indses) = palisol.Risultati.SpostRotY(0) * 180.0 / Math.PI
        Return True
    End Function

    ''' <summary>
    ''' Gathers the footing width B along the direction, the depth d as height less PL6_quad_inf_r2,
    ''' and the pier size a along the direction. A square footing uses its A side in both
    ''' directions.
    ''' </summary>
    Public Sub VerificaPlintoTaglio(ByVal indpl As Integer, ByVal tp As tipo_plinto, ByVal indpil As Integer, ByVal tpil As tipo_bicch, ByVal xoy As Integer, ByRef Arm As Double)
        Dim B, a, d As Double
        Select Case tp
            Case tipo_plinto.quadrato
                B = PL1_pl_quad_A(indpl)
                d = PL1_pl_quad_H(indpl) - PL6_quad_inf_r2(indpl)
            Case tipo_plinto.rettangolare
                If xoy = 0 Then
                    B = PL1_pl_rett_B(indpl)
                Else
                    B = PL1_pl_rett_A(indpl)
                End If
                d = PL1_pl_quad_H(indpl) - PL6_quad_inf_r2(indpl)
        End Select
        Select Case tpil
            Case tipo_bicch.pil_quadrato
                a = PL1_pil_quad_A(indpil)
            Case tipo_bicch.pil_rettangolare
                If xoy = 0 Then
                    a = PL1_pil_rett_A(indpil)
                Else
                    a = PL1_pil_rett_B(indpil)
                End If
            Case tipo_bicch.pil_circolare
                a = PL1_pil_circ_A(indpil)
            Case tipo_bicch.rastremato
                If xoy = 0 Then
                    a = PL1_bc_rastr_A(indpil)
                Else
                    a = PL1_bc_rastr_B(indpil)
                End If
            Case tipo_bicch.pil_formaLibera
                If xoy = 0 Then
                    a = PL1_pil_flib_bas(indpil)
                Else
                    a = PL1_pil_flib_alt(indpil)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Returns the three plan and height dimensions together with their product as the concrete
    ''' volume. A square footing uses its A side twice. Example: A = 150 and H = 60 give 150 × 150 ×
    ''' 60 = 1,350,000. Unknown types return zeros.
    ''' </summary>
    Public Sub CalcoloVolumeQuadRett(ByVal indpl As Integer, ByVal tp As tipo_plinto, ByRef Cls As Double, ByRef l_a As Double, ByRef l_b As Double, ByRef l_H As Double)
        Dim a, B, d As Double
        Select Case tp
            Case tipo_plinto.quadrato
                a = PL1_pl_quad_A(indpl) 'Dimensione A della base in pianta
                B = PL1_pl_quad_A(indpl) 'Dimensione B della base in pianta
                d = PL1_pl_quad_H(indpl) 'Altezza del plinto
            Case tipo_plinto.rettangolare
                a = PL1_pl_rett_A(indpl) 'Dimensione A della base in pianta
                B = PL1_pl_rett_B(indpl) 'Dimensione B della base in pianta
                d = PL1_pl_rett_H(indpl) 'Altezza del plinto
        End Select
        l_a = a
        l_b = B
        l_H = d
        Cls = a * B * d 'Calcolo del volume di cls
    End Sub

    ''' <summary>
    ''' The section area is the side across the section times the height. For a rectangle with xoy =
    ''' 0 that side is B and the stored width is A. Example: A = 120, B = 200 and H = 50 give ACls =
    ''' 10000 and pm_b_x = 120.
    ''' </summary>
    Public Sub CalcoloAreaQuadRett(ByVal ipm As Integer, ByVal indpl As Integer, ByVal tp As tipo_plinto, ByVal xoy As Integer, ByRef ACls As Double)
        Dim bx, Ax, d As Double
        Select Case tp
            Case tipo_plinto.quadrato
                bx = PL1_pl_quad_A(indpl) 'Dimensione A della base in pianta
                Ax = bx   'Dimensione B della base in pianta; nel plinto quadrato A e B coincidono
                d = PL1_pl_quad_H(indpl) 'Altezza del plinto
            Case tipo_plinto.rettangolare
                If xoy = 0 Then
                    bx = PL1_pl_rett_A(indpl) 'larghezza della sezione
                    Ax = PL1_pl_rett_B(indpl) 'Dimensione A della base in pianta
                Else
                    Ax = PL1_pl_rett_A(indpl) 'Dimensione A della base in pianta
                    bx = PL1_pl_rett_B(indpl) 'larghezza della sezione
                End If
                d = PL1_pl_rett_H(indpl) 'Altezza del plinto
        End Select
        ACls = Ax * d 'Calcolo dell'area della sezione
        If xoy = 0 Then
            PL9_ver(ipm).pm_b_x = bx
        Else
            PL9_ver(ipm).pm_b_Y = bx
        End If
        PL9_ver(ipm).pm_H = d
    End Sub

End Module

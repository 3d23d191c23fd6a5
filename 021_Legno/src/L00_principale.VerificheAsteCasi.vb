' Strength checks for timber bars, written as part of a form class, with all working data held in
' shared l31_/l32_ fields. l10_cal_cercaastedaverificare first fills l31_ast_pun3D with the 3D
' bars that pass the panel filters, and the sort routines can then reorder it. For one bar,
' l10_cas_leggisollecitazioni loads forces and moments for every active load case into flat
' arrays, which l10_cas_posizionesestetto_ addresses by case, progressive and check point. The
' stress and FS functions read those arrays together with section and material values. The
' max-search functions scan four FS arrays indexed the same way, and the "stampabile" functions
' use them to decide which progressives and check points get printed.
Imports Legno.VarBan.VarieBanali

Partial Public Class L00_principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exchange sort over the first l31_ast_numero entries of l31_ast_pun3D, keyed on the 3D bar
    ''' name m3d_nomast. Each entry is compared with every later one, and a pair is handed to
    ''' scambio whenever the earlier key is larger, giving n(n-1)/2 comparisons. With zero or one
    ''' selected bar the outer loop does not run.
    ''' </summary>
    Sub l10_cal_ordina_aste_per_nome()
        Dim indast, indesima As Integer

        For indast = 0 To l31_ast_numero - 2
            For indesima = indast + 1 To l31_ast_numero - 1
                ' Only the pointers in l31_ast_pun3D are exchanged; the 3D structure itself is
                ' indexed through them and is never reordered.
                If (l32_str3d.m3d_nomast(l31_ast_pun3D(indast)) > l32_str3d.m3d_nomast(l31_ast_pun3D(indesima))) Then
                    scambio(l31_ast_pun3D(indast), l31_ast_pun3D(indesima))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same exchange sort as the name ordering, but keyed on the section pointer m3d_punsez, so
    ''' bars sharing a section end up next to one another.
    ''' </summary>
    Sub l10_cal_ordina_aste_per_sezione()
        Dim indast, indesima As Integer

        For indast = 0 To l31_ast_numero - 2
            For indesima = indast + 1 To l31_ast_numero - 1
                ' Comparison is on the integer section index, not on any section property.
                If (l32_str3d.m3d_punsez(l31_ast_pun3D(indast)) > l32_str3d.m3d_punsez(l31_ast_pun3D(indesima))) Then
                    scambio(l31_ast_pun3D(indast), l31_ast_pun3D(indesima))
                End If
            Next
        Next
    End Sub


    '==========================================================
    '
    '   f10  : a seconda delle condizioni attivate sullo schermo 
    '          DOCUMENTO PRINCIPALE determina se il progressivo
    '           puo' risultare stampabile o meno
    '
    '===========================================================
    Function f10_cal_progressivastampabile_(ByVal punpro As Integer) As Integer

        ' Returns 1 when progressive punpro should be printed, else 0. A progressive qualifies
        ' when extended printing is checked, when it is the first (0) or last (l31_cas_nropro - 1)
        ' progressive, or when it holds the bar-wide maximum of any of the four FS arrays. The
        ' arrays are tested in the order flexure/axial, buckling, lateral-torsional, shear,
        ' stopping at the first match.
        Dim risfs As Integer
        Dim puncas, punpro_, punses As Integer
        Dim rfs As Double

        ' The extended-print checkbox overrides every other rule, so the result is 1 for every
        ' progressive.
        If (stampaestesa_c.Checked = True) Then

            f10_cal_progressivastampabile_ = 1
            Exit Function

        ElseIf (punpro = 0 Or punpro = l31_cas_nropro - 1) Then
            f10_cal_progressivastampabile_ = 1
            Exit Function
        Else

            ' f10_cal_max_fs_in_asta uses a strict comparison, so on ties the lowest progressive
            ' wins. A later progressive with an equal FS is therefore not reported as holding the
            ' maximum.
            Call f10_cal_max_fs_in_asta(l31_ris_fspfd, _
                                        rfs, punpro_, puncas, punses)

            ' puncas and punses are also returned but are not used here; only the progressive
            ' index is compared.
            If (punpro_ = punpro) Then

                f10_cal_progressivastampabile_ = 1
                Exit Function
            End If


            Call f10_cal_max_fs_in_asta(l31_ris_fsins_fle, _
                                        rfs, punpro_, puncas, punses)

            If (punpro_ = punpro) Then

                f10_cal_progressivastampabile_ = 1
                Exit Function
            End If

            Call f10_cal_max_fs_in_asta(l31_ris_fsins_tor, _
                                        rfs, punpro_, puncas, punses)

            If (punpro_ = punpro) Then

                f10_cal_progressivastampabile_ = 1
                Exit Function
            End If


            Call f10_cal_max_fs_in_asta(l31_ris_fstau, _
                                        rfs, punpro_, puncas, punses)

            If (punpro_ = punpro) Then

                f10_cal_progressivastampabile_ = 1
                Exit Function
            End If

            ' Reached only when punpro is an inner progressive that holds none of the four maxima.
            f10_cal_progressivastampabile_ = 0
            Exit Function
        End If

    End Function

    '==========================================================
    '
    '   f10  : a seconda delle condizioni attivate sullo schermo 
    '          DOCUMENTO PRINCIPALE determina se l'estremo
    '           di verifica puo' risultare stampabile o meno
    '
    '===========================================================
    Function f10_cal_sestettostampabile_(ByVal puncas As Integer, _
                                         ByVal punpro As Integer, _
                                         ByVal punses As Integer) As Integer

        Dim rfs As Double
        Dim puncas_, punses_ As Integer

        ' Same idea as the progressive test, one level down. With extended printing off, check
        ' point (puncas, punses) of progressive punpro is printable only if it is where one of the
        ' four FS arrays peaks within that progressive. Both case and point must match.
        If (stampaestesa_c.Checked = True) Then
            f10_cal_sestettostampabile_ = 1
            Exit Function
        Else

            ' The maximum is searched only inside progressive punpro, over active load cases; ties
            ' keep the first case and point found.
            Call f10_cal_max_fs_in_progre_nucleo(punpro, l31_ris_fspfd, _
                                                 rfs, puncas_, punses_)

            If (puncas_ = puncas And punses_ = punses) Then
                f10_cal_sestettostampabile_ = 1
                Exit Function
            End If

            Call f10_cal_max_fs_in_progre_nucleo(punpro, l31_ris_fsins_fle, _
                                                 rfs, puncas_, punses_)

            If (puncas_ = puncas And punses_ = punses) Then
                f10_cal_sestettostampabile_ = 1
                Exit Function
            End If

            Call f10_cal_max_fs_in_progre_nucleo(punpro, l31_ris_fsins_tor, _
                                                 rfs, puncas_, punses_)

            If (puncas_ = puncas And punses_ = punses) Then
                f10_cal_sestettostampabile_ = 1
                Exit Function
            End If

            Call f10_cal_max_fs_in_progre_nucleo(punpro, l31_ris_fstau, _
                                                 rfs, puncas_, punses_)

            If (puncas_ = puncas And punses_ = punses) Then
                f10_cal_sestettostampabile_ = 1
                Exit Function
            End If

            ' No FS array peaks at this case/point pair, so it is suppressed from the short
            ' report.
            f10_cal_sestettostampabile_ = 0
            Exit Function

        End If

    End Function

    '=============================================================
    '
    '  subr: f10_cal_max_fs_in_progre_totale : calcola il massimo
    '        fs in un progressivo e individua tipo di coeff. FS,
    '        caso di carico e sestetto
    '
    '    Dummy  punpro      input : progressivo
    '    Dummy  cosa        output: coefficiente FS contenente il massimo
    '                                 0  2.5.16
    '                                 1  2.5.18
    '                                 2  2.5.20
    '                                 3  2.5.22
    '    Dummy  puncas      output: caso di carico contenente il massimo
    '    Dummy  punses      output: punto di verifica contenente il massimo
    '
    '    Return :FSmax      output
    '        
    '=============================================================
    Function f10_cal_max_fs_in_progre_totale(ByVal punpro As Integer, _
                                             Optional ByRef cosa As Integer = -1, _
                                             Optional ByRef puncas As Integer = -1, _
                                             Optional ByRef punses As Integer = -1) As Double

        Dim rfs As Double
        Dim rfsmax As Double
        Dim puncas_, punses_ As Integer

        ' Seeding with -1.0 makes the first array's maximum win whenever it is zero or positive.
        ' The ByRef outputs keep their incoming values if no array beats the seed.
        rfsmax = -1.0

        Call f10_cal_max_fs_in_progre_nucleo(punpro, l31_ris_fspfd, _
                                             rfs, puncas_, punses_)

        ' Strict < means that on equal values the earlier array keeps the lead. The resulting cosa
        ' codes are 0 for l31_ris_fspfd, 1 for buckling, 2 for lateral-torsional and 3 for shear.
        ' Example: maxima 0.8, 0.8, 0.5, 0.9 give cosa 3 and result 0.9; without the last one,
        ' cosa would stay 0.
        If (rfsmax < rfs) Then
            cosa = 0
            puncas = puncas_
            punses = punses_
            rfsmax = rfs
        End If

        Call f10_cal_max_fs_in_progre_nucleo(punpro, l31_ris_fsins_fle, _
                                             rfs, puncas_, punses_)

        If (rfsmax < rfs) Then
            cosa = 1
            puncas = puncas_
            punses = punses_
            rfsmax = rfs
        End If

        Call f10_cal_max_fs_in_progre_nucleo(punpro, l31_ris_fsins_tor, _
                                             rfs, puncas_, punses_)

        If (rfsmax < rfs) Then
            cosa = 2
            puncas = puncas_
            punses = punses_
            rfsmax = rfs
        End If

        Call f10_cal_max_fs_in_progre_nucleo(punpro, l31_ris_fstau, _
                                             rfs, puncas_, punses_)

        If (rfsmax < rfs) Then
            cosa = 3
            puncas = puncas_
            punses = punses_
            rfsmax = rfs
        End If

        ' Returns the largest FS of the progressive across all four checks; the winning array,
        ' case and check point come back through the optional ByRef arguments.
        f10_cal_max_fs_in_progre_totale = rfsmax

    End Function

    '=============================================================
    '
    '  subr: f10_cal_max_fs_in_progre_nucleo : calcola il massimo
    '        fs in un progressivo
    '
    '    Dummy  punpro      input : progressivo
    '    Dummy  coeff_fs    input : vettore dei coefficienti FS
    '    Dummy  fsmax       output: valore massimo
    '    Dummy  pcas        output: caso di carico contenente il massimo
    '    Dummy  pses        output: punto di verifica contenente il massimo
    '
    '        
    '=============================================================
    Public Sub f10_cal_max_fs_in_progre_nucleo(ByVal punpro As Integer, _
                                               ByVal coeff_fs() As Double, _
                                               ByRef fsmax As Double, _
                                               ByRef pcas As Integer, _
                                               ByRef pses As Integer)

        Dim indcas, indses As Integer

        ' pcas = -1 marks "nothing found yet", so the first sampled value is accepted whatever
        ' fsmax held on entry.
        pcas = -1

        ' Cases whose l31_cas3D_puncladur is -1 have no load-duration class and are skipped. Their
        ' slots in l31_cas_punini and l31_cas_nroses are not written by
        ' l10_cas_leggisollecitazioni, so they must not be addressed. If every case is skipped,
        ' pcas stays -1 and fsmax and pses keep the caller's values.
        For indcas = 0 To l31_cas3D_numero - 1
            If (l31_cas3D_puncladur(indcas) <> -1) Then

                ' Each case can have its own number of check points per progressive, taken from
                ' l31_cas_nroses.
                For indses = 0 To l31_cas_nroses(indcas) - 1
                    ' Or does not short-circuit in VB, so coeff_fs is indexed even on the first
                    ' pass. The address is the same flat position used for the force arrays.
                    ' Example: punini 40, nroses 3, progressive 2, point 1 read coeff_fs(47).
                    If (pcas = -1 Or fsmax < coeff_fs(l10_cas_posizionesestetto_(indcas, punpro, indses))) Then

                        pcas = indcas
                        pses = indses
                        fsmax = coeff_fs(l10_cas_posizionesestetto_(indcas, punpro, indses))
                    End If

                Next

            End If
        Next

    End Sub

    '=============================================================
    '
    '  subr: f10_cal_max_fs_in_asta : calcola il massimo
    '        fs
    '
    '    Dummy  coeff_fs    input : vettore dei coefficienti FS
    '    Dummy  fsmax       output: valore massimo
    '    Dummy  ppro        output: progressivo contenente il massimo
    '    Dummy  pcas        output: caso di carico contenente il massimo
    '    Dummy  pses        output: punto di verifica contenente il massimo
    '
    '        
    '=============================================================
    Public Sub f10_cal_max_fs_in_asta(ByVal coeff_fs() As Double, _
                                      ByRef fsmax As Double, _
                                      ByRef ppro As Integer, _
                                      ByRef pcas As Integer, _
                                      ByRef pses As Integer)

        Dim indpro As Integer
        Dim rfs As Double
        Dim pcas_, pses_ As Integer

        ' ppro = -1 forces the first progressive's result to be taken, again independent of the
        ' incoming fsmax.
        ppro = -1

        ' Scans every progressive of the bar, reusing the per-progressive search. The overall cost
        ' is progressives × active cases × check points.
        For indpro = 0 To l31_cas_nropro - 1

            Call f10_cal_max_fs_in_progre_nucleo(indpro, coeff_fs, rfs, pcas_, pses_)

            ' Only a strictly larger value replaces the current best, so the earliest progressive
            ' is kept on ties.
            If (ppro = -1 Or fsmax < rfs) Then

                ppro = indpro
                pcas = pcas_
                pses = pses_
                fsmax = rfs
            End If

        Next

    End Sub

    '=============================================================
    '
    '  subr: f10_cal_max_fs_generale_in_asta : calcola il massimo
    '        fs
    '
    '    Dummy  ppro        output: progressivo contenente il massimo
    '    Dummy  pcas        output: caso di carico contenente il massimo
    '    Dummy  pses        output: punto di verifica contenente il massimo
    '
    '    Return :FSmax      output
    '        
    '=============================================================
    Public Function f10_cal_max_fs_generale_in_asta(Optional ByVal cosa As Integer = -1, _
                                     Optional ByRef ppro As Integer = -1, _
                                     Optional ByRef pcas As Integer = -1, _
                                     Optional ByRef pses As Integer = -1) As Double

        Dim rfsmax As Double
        Dim cas_ As Integer
        Dim pro_ As Integer
        Dim ses_ As Integer
        Dim rfs As Double

        ' Bar-wide counterpart of f10_cal_max_fs_in_progre_totale: each of the four FS arrays is
        ' searched over all progressives, and the largest result is kept with its progressive,
        ' case and check point.
        rfsmax = -1.0

        ' pro_, cas_ and ses_ are reused for every array; they are copied into the outputs only
        ' when that array's maximum beats rfsmax.
        Call f10_cal_max_fs_in_asta(l31_ris_fspfd, rfs, pro_, cas_, ses_)

        If (rfsmax < rfs) Then
            cosa = 0
            ppro = pro_
            pcas = cas_
            pses = ses_
            rfsmax = rfs
        End If

        Call f10_cal_max_fs_in_asta(l31_ris_fsins_fle, rfs, pro_, cas_, ses_)

        If (rfsmax < rfs) Then
            cosa = 1
            ppro = pro_
            pcas = cas_
            pses = ses_
            rfsmax = rfs
        End If


        Call f10_cal_max_fs_in_asta(l31_ris_fsins_tor, rfs, pro_, cas_, ses_)

        If (rfsmax < rfs) Then
            cosa = 2
            ppro = pro_
            pcas = cas_
            pses = ses_
            rfsmax = rfs
        End If


        Call f10_cal_max_fs_in_asta(l31_ris_fstau, rfs, pro_, cas_, ses_)

        If (rfsmax < rfs) Then
            cosa = 3
            ppro = pro_
            pcas = cas_
            pses = ses_
            rfsmax = rfs
        End If

        ' Returns -1.0 only if every array's maximum is below -1, since rfsmax starts there.
        f10_cal_max_fs_generale_in_asta = rfsmax

    End Function

    ' -5.1
    Function l10_cal_st0d_(ByVal punast As Integer, _
                            ByVal puncas As Integer, _
                            ByVal punpro As Integer, _
                            ByVal punses As Integer) As Double

        Dim fxd As Double

        ' Axial force of the selected check point. Positive values are treated as tension here,
        ' while l10_cal_sc0d_ treats negative values as compression.
        fxd = l10_cas_fx_(puncas, punpro, punses)

        ' Compressive or zero axial force gives no tensile stress, so the tension term in
        ' l10_cal_pfd_fs_ vanishes.
        If (fxd <= 0) Then
            l10_cal_st0d_ = 0.0
        Else
            ' Average tensile stress over the gross area. Example: fx = 12000 and A = 200 give 60.
            l10_cal_st0d_ = fxd / _
                            l10_sez_A_(punast)
        End If
    End Function

    ' -5.26
    Function l10_cal_sc0d_(ByVal punast As Integer, _
                            ByVal puncas As Integer, _
                            ByVal punpro As Integer, _
                            ByVal punses As Integer) As Double

        Dim fxd As Double

        fxd = l10_cas_fx_(puncas, punpro, punses)

        ' Tension or zero force gives no compressive stress; the result is always non-negative.
        If (fxd >= 0) Then
            l10_cal_sc0d_ = 0.0
        Else
            l10_cal_sc0d_ = Math.Abs(fxd / _
                            l10_sez_A_(punast))
        End If
    End Function

    ' -5.29
    Function l10_cal_smzd_(ByVal punast As Integer, _
                            ByVal puncas As Integer, _
                            ByVal punpro As Integer, _
                            ByVal punses As Integer) As Double

        Dim mzd As Double

        mzd = l10_cas_mz_(puncas, punpro, punses)
        ' Extreme-fibre bending stress about z: moment × half the section height / Jzg. Example:
        ' mz = 1.0E6, height 200, Jzg = 6.667E7 give 1.0E6 × 100 / 6.667E7 ≈ 1.5. The sign is
        ' dropped afterwards.
        mzd = mzd * l10_sez_altezza_(punast) / 2.0 / _
                l10_sez_Jzg_(punast)

        l10_cal_smzd_ = Math.Abs(mzd)
    End Function

    ' -5.27
    Function l10_cal_smyd_(ByVal punast As Integer, _
                            ByVal puncas As Integer, _
                            ByVal punpro As Integer, _
                            ByVal punses As Integer) As Double

        Dim myd As Double

        myd = l10_cas_my_(puncas, punpro, punses)

        ' Bending about y uses the section base as lever-arm dimension and Jyg as inertia,
        ' mirroring the z formula.
        myd = myd * l10_sez_base_(punast) / 2.0 / _
                l10_sez_Jyg_(punast)
        l10_cal_smyd_ = Math.Abs(myd)
    End Function

    '=============================================================
    '
    '  function : l10_cal_pfd_fs_ : calcola il FS
    '              interazione flessione e pressoflessione
    '
    '     Dummy  punast       input : asta in esame
    '     Dummy  puncas       input : caso di carico in esame
    '     Dummy  punpro       input : progressiva in esame
    '     Dummy  punses       input : sestetto in esame
    '
    '
    '=============================================================
    Public Function l10_cal_pfd_fs_(ByVal punast As Integer, _
                                    ByVal puncas As Integer, _
                                    ByVal punpro As Integer, _
                                    ByVal punses As Integer) As Double

        ' si ha tenacemente cercato di implementare al meglio le formulazioni definite nelle Norme

        Dim r1, r2, r3, fs1, fs2, st0d, fmdz, fmdy, sc0d, smyd, smzd As Double

        st0d = l10_cal_st0d_(punast, puncas, punpro, punses)
        ' Tension utilisation: tensile stress over design tensile strength. Strengths are looked
        ' up through the load-duration class of the case, so the same bar gets different strengths
        ' in different cases.
        r1 = st0d / l10_mat_ft0d_(l31_cas3D_puncladur(puncas), punast)

        ' 4.4.394 a)
        sc0d = l10_cal_sc0d_(punast, puncas, punpro, punses)
        r2 = sc0d / l10_mat_fc0d_(l31_cas3D_puncladur(puncas))
        ' When the compression utilisation exceeds the tension one, r1 becomes its square.
        ' Example: r1 = 0 and r2 = 0.5 give r1 = 0.25. Otherwise the tension ratio stays
        ' unsquared.
        If (r1 < r2) Then
            r1 = r2 * r2
        End If

        smyd = l10_cal_smyd_(punast, puncas, punpro, punses)
        fmdy = l10_mat_fmdy_(l31_cas3D_puncladur(puncas), punast)
        r2 = smyd / fmdy

        smzd = l10_cal_smzd_(punast, puncas, punpro, punses)
        fmdz = l10_mat_fmdz_(l31_cas3D_puncladur(puncas), punast)
        r3 = smzd / fmdz

        ' Two interaction sums, with the factor Km applied to the y-bending term in one and to the
        ' z-bending term in the other. Example: r1 = 0.2, r2 = 0.5, r3 = 0.3, Km = 0.7 give fs1 =
        ' 0.85 and fs2 = 0.91.
        fs1 = r1 + l10_mat_Km_(punast) * r2 + r3
        fs2 = r1 + r2 + l10_mat_Km_(punast) * r3

        ' The governing combination is the larger sum; values above 1 mean the check is exceeded.
        l10_cal_pfd_fs_ = Math.Max(fs1, fs2)

    End Function

    Public Function l10_cal_ins_fle_fs_(ByVal punast As Integer, _
                                   ByVal puncas As Integer, _
                                   ByVal punpro As Integer, _
                                   ByVal punses As Integer) As Double

        Dim r1, r2, r3, fs1, fs2, sc0d, fmdz, fmdy, smzd, smyd As Double

        ' If both relative slendernesses are at most 0.3, the buckling check does not apply and FS
        ' 0 is returned for every case and point.
        If (l10_ins_fle_lambdaRelY_(punast) <= 0.3 And _
            l10_ins_fle_lambdaRelZ_(punast) <= 0.3) Then
            l10_cal_ins_fle_fs_ = 0.0
            Exit Function
        End If

        sc0d = l10_cal_sc0d_(punast, puncas, punpro, punses)
        ' Tension or negligible compression (below 0.0001) also skips the buckling check, so a
        ' tensioned bar contributes 0 to l31_ris_fsins_fle.
        If (sc0d < 0.0001) Then
            l10_cal_ins_fle_fs_ = 0.0
            Exit Function
        End If
        r1 = sc0d / l10_mat_fc0d_(l31_cas3D_puncladur(puncas))

        smyd = l10_cal_smyd_(punast, puncas, punpro, punses)
        fmdy = l10_mat_fmdy_(l31_cas3D_puncladur(puncas), punast)
        r2 = smyd / fmdy

        smzd = l10_cal_smzd_(punast, puncas, punpro, punses)
        fmdz = l10_mat_fmdz_(l31_cas3D_puncladur(puncas), punast)
        r3 = smzd / fmdz

        ' The compression ratio is amplified by the buckling factors: kcZ pairs with Km on y
        ' bending, and kcY pairs with Km on z bending. Example: r1 = 0.4, kcZ = 0.8, r2 = 0.3, r3
        ' = 0.2, Km = 0.7 give fs1 = 0.5 + 0.21 + 0.2 = 0.91.
        fs1 = r1 / l10_ins_kcZ_(punast) + l10_mat_Km_(punast) * r2 + r3
        fs2 = r1 / l10_ins_kcY_(punast) + r2 + l10_mat_Km_(punast) * r3

        l10_cal_ins_fle_fs_ = Math.Max(fs1, fs2)

    End Function

    Public Function l10_cal_ins_tor_fs_(ByVal punast As Integer, _
                                   ByVal puncas As Integer, _
                                   ByVal punpro As Integer, _
                                   ByVal punses As Integer) As Double

        ' I calcolo dipende da Lambda rel m adimensionale

        Dim r2, fs1, fs2, r1c, r21, r22, smzd, smyd, sc0d, fmdz, fmdy As Double

        ' Lateral-torsional check is skipped when both relative slendernesses fall below
        ' NULLOLOC_generico; there is no compression threshold, so a tensioned bar still gets a
        ' value from the bending terms.
        If (l10_ins_tor_lambdaRelY_(punast) < NULLOLOC_generico And _
                l10_ins_tor_lambdaRelZ_(punast) < NULLOLOC_generico) Then
            l10_cal_ins_tor_fs_ = 0.0
            Exit Function
        End If

        sc0d = l10_cal_sc0d_(punast, puncas, punpro, punses)
        r21 = sc0d / l10_mat_fc0d_(l31_cas3D_puncladur(puncas))

        smzd = l10_cal_smzd_(punast, puncas, punpro, punses)
        fmdz = l10_mat_fmdz_(l31_cas3D_puncladur(puncas), punast)
        ' Bending utilisations are divided by the critical-stress reduction factors KcritZ and
        ' KcritY, so a smaller factor raises the term.
        r1c = smzd / fmdz / l10_ins_tor_KcritZ_(punast)

        smyd = l10_cal_smyd_(punast, puncas, punpro, punses)
        fmdy = l10_mat_fmdy_(l31_cas3D_puncladur(puncas), punast)
        r22 = smyd / fmdy / l10_ins_tor_KcritY_(punast)

        ' Each sum adds the compression ratio, reduced by one buckling factor, to the square of a
        ' reduced bending ratio. Example: r21 = 0.3, kcZ = 0.6, r22 = 0.5 give fs1 = 0.5 + 0.25 =
        ' 0.75.
        fs1 = r21 / l10_ins_kcZ_(punast) + r22 * r22
        fs2 = r21 / l10_ins_kcY_(punast) + r1c * r1c

        l10_cal_ins_tor_fs_ = Math.Max(fs1, fs2)

    End Function

    ' -5.33
    Function l10_cal_tauyd_(ByVal punast As Integer, _
                                ByVal puncas As Integer, _
                                ByVal punpro As Integer, _
                                ByVal punses As Integer) As Double

        Dim fyd, tauyd As Double
        fyd = Math.Abs(l10_cas_fy_(puncas, punpro, punses))
        ' Shear stress taken as 1.5 × |shear force| / area. Example: fy = 10000 and A = 20000 give
        ' 0.75. Only the magnitude is used.
        tauyd = 1.5 * fyd / l10_sez_A_(punast)

        l10_cal_tauyd_ = tauyd
    End Function

    ' -5.34
    Function l10_cal_tauzd_(ByVal punast As Integer, _
                        ByVal puncas As Integer, _
                        ByVal punpro As Integer, _
                        ByVal punses As Integer) As Double

        Dim fzd, tauzd As Double
        fzd = Math.Abs(l10_cas_fz_(puncas, punpro, punses))
        tauzd = 1.5 * fzd / l10_sez_A_(punast)

        l10_cal_tauzd_ = tauzd
    End Function

    Public Function l10_cal_tauTorUnitario_(ByVal punast As Integer, _
                                            ByVal puncas As Integer, _
                                            ByVal punpro As Integer, _
                                            ByVal punses As Integer) As Double

        Dim tauTorUnitario, altezza, base, k As Double

        ' The long side of the section is always used as "altezza" and the short side as "base",
        ' whichever way the section is oriented.
        k = l10_sez_alfa_(punast)
        altezza = Math.Max(l10_sez_base_(punast), l10_sez_altezza_(punast))
        base = Math.Min(l10_sez_base_(punast), l10_sez_altezza_(punast))
        ' Torsional stress scale: k × |mx| / (h × b²). Example: mx = 1.0E6, h = 200, b = 100 give
        ' 0.5 × k. The next line turns it into a per-unit-distance value by dividing by b/2.
        tauTorUnitario = Math.Abs(l10_cas_mx_(puncas, punpro, punses)) / altezza / base / base * k
        ' -5.42
        tauTorUnitario = tauTorUnitario / (base / 2)
        ' -5.39
        l10_cal_tauTorUnitario_ = tauTorUnitario
    End Function

    Public Function l10_cal_tauTorZd_(ByVal punast As Integer, _
                                   ByVal puncas As Integer, _
                                   ByVal punpro As Integer, _
                                   ByVal punses As Integer) As Double



        ' The z torsional stress is returned equal to the y value, so the two torsion terms in
        ' l10_cal_tau_fs_ use the same stress.
        l10_cal_tauTorZd_ = l10_cal_tauTorYd_(punast, puncas, punpro, punses)
    End Function

    ' -5.41
    Public Function l10_cal_tauTorYd_(ByVal punast As Integer, _
                                   ByVal puncas As Integer, _
                                   ByVal punpro As Integer, _
                                   ByVal punses As Integer) As Double

        Dim tauy, base, k As Double

        base = Math.Min(l10_sez_base_(punast), l10_sez_altezza_(punast))


        ' Multiplying the per-unit value by b/2 restores the full stress k × |mx| / (h × b²).
        ' Example: 0.5 × k / 50 × 50 = 0.5 × k.
        tauy = l10_cal_tauTorUnitario_(punast, puncas, punpro, punses) * base / 2

        l10_cal_tauTorYd_ = tauy
    End Function

    ' -5.32
    Public Function l10_cal_tau_fs_(ByVal punast As Integer, _
                                    ByVal puncas As Integer, _
                                    ByVal punpro As Integer, _
                                    ByVal punses As Integer) As Double

        Dim res, res1, res2 As Double
        Dim tauTorYd, tauTorZd, fs1, fs2, fs3, fs4 As Double
        Dim tauyd, tauzd, fyd, fzd, flagInstabYZ, kred As Double

        tauTorYd = Math.Abs(l10_cal_tauTorYd_(punast, puncas, punpro, punses))
        tauTorZd = Math.Abs(l10_cal_tauTorZd_(punast, puncas, punpro, punses))

        Dim fl1, fl2 As Integer
        ' fl1 is 1 only when both torsional stresses are below the panel threshold
        ' l31_mat_tauMinTorsione, whose default is set to 0.01 in l10_reset_database. Otherwise
        ' torsion is combined with shear.
        If (tauTorYd < l31_mat_tauMinTorsione And _
            tauTorZd < l31_mat_tauMinTorsione) Then
            fl1 = 1
        Else
            fl1 = 0
        End If

        ' The shear-only branch is taken when fl1 equals SI_generico. It returns the larger of the
        ' two shear utilisations, each stress divided by the design shear strength of the case's
        ' duration class.
        If (fl1 = SI_generico) Then
            ' 4.4.8 b1

            fs1 = Math.Abs(l10_cal_tauyd_(punast, puncas, punpro, punses)) / l10_mat_fvd_(l31_cas3D_puncladur(puncas))
            fs2 = Math.Abs(l10_cal_tauzd_(punast, puncas, punpro, punses)) / l10_mat_fvd_(l31_cas3D_puncladur(puncas))
            l10_cal_tau_fs_ = Math.Max(fs1, fs2)
        Else
            ' 4.4.8 b2

            res1 = tauTorYd / l10_mat_Ksh_(punast) / l10_mat_fvd_(l31_cas3D_puncladur(puncas))
            ' Combined branch: for each direction, torsion / Ksh / fvd is added to the squared
            ' shear ratio. Example: tauTorYd = 0.6, Ksh = 1.2, fvd = 2.5 give 0.2; tauyd = 1.0
            ' gives 0.4² = 0.16; so fs3 = 0.36.
            tauyd = Math.Abs(l10_cal_tauyd_(punast, puncas, punpro, punses))
            res = tauyd / l10_mat_fvd_(l31_cas3D_puncladur(puncas))
            res2 = res ^ 2.0
            ' fs4 repeats the computation for z; the result is the larger of fs3 and fs4.
            fs3 = res1 + res2
            res1 = tauTorZd / l10_mat_Ksh_(punast) / l10_mat_fvd_(l31_cas3D_puncladur(puncas))
            tauzd = Math.Abs(l10_cal_tauzd_(punast, puncas, punpro, punses))
            res = tauzd / l10_mat_fvd_(l31_cas3D_puncladur(puncas))
            res2 = res ^ 2.0
            fs4 = res1 + res2
            l10_cal_tau_fs_ = Math.Max(fs3, fs4)
        End If
    End Function

    '=============================================================
    '
    '  subr: l10_cal_cercaastedaverificare : effettua la selezione delle aste
    '        da verificare
    '    (tiene conto delle informazioni di wquesto pannello)
    '
    '    NOTA BENE: il tipo di ricerca dei materiali da verificare
    '               NON e' "case sensitive"
    '
    '=============================================================
    Sub l10_cal_cercaastedaverificare()

        Dim indast, indesima, indtrovato As Integer
        Dim nomiast_in(100) As Integer
        Dim nomiast_fin(100) As Integer
        Dim nroastsel As Integer
        Dim rpun As Integer
        Dim rcol As Integer
        Dim rdes As Integer

        ' When selection by names is active, decodi_selezi turns the text list into nroastsel
        ' inclusive ranges in nomiast_in and nomiast_fin. The ranges are read back from index 1,
        ' and both arrays have room for indices 0 to 100.
        If (l31_sel_nomiaste = SI_generico) Then

            Call decodi_selezi(l31_sel_nomastelenco, _
                               nroastsel, _
                               nomiast_in, _
                               nomiast_fin, _
                               NO_generico)
        End If

        ' Rebuilds the selection from scratch, keeping 3D order. Any earlier ordering by name or
        ' section is lost and must be reapplied afterwards.
        l31_ast_numero = 0

        For indast = 0 To l32_str3d.m3d_nroast - 1

            ' Bars with a name of zero or less are never selected.
            If (l32_str3d.m3d_nomast(indast) <= 0) Then Continue For

            If (l31_sel_colore <> -1) Then
                rcol = l32_str3d.m3d_colast(indast)


                If (rcol <> l31_sel_colore) Then
                    Continue For

                End If
            End If

            If (l31_sel_materiale <> -1) Then
                ' Material filter: the section's material pointer is compared with the stored
                ' selection index plus one, so l31_sel_materiale is zero-based while punmat_sez is
                ' offset by one. A value of -1 disables this filter, as for colour and
                ' description.
                rpun = l32_sez3d.punmat_sez(l32_str3d.m3d_punsez(indast))

                If (rpun <> l31_sel_materiale + 1) Then
                    Continue For
                End If
            End If

            If (l31_sel_desast <> -1) Then
                rdes = l32_str3d.m3d_pundes(indast)

                If (rdes <> l31_sel_desast) Then
                    Continue For
                End If
            End If


            If (l31_sel_nomiaste = SI_generico) Then

                indtrovato = 0
                ' A bar is kept if its name falls inside any range, bounds included. Example: with
                ' ranges 10–20 and 35–35, names 15 and 35 pass and 21 does not. With no ranges
                ' decoded, every bar fails.
                For indesima = 1 To nroastsel
                    If (l32_str3d.m3d_nomast(indast) >= nomiast_in(indesima) And _
                        l32_str3d.m3d_nomast(indast) <= nomiast_fin(indesima)) Then

                        indtrovato = 1
                        Exit For
                    End If
                Next

            Else
                indtrovato = 1
            End If

            ' Only bars passing every active filter are appended, so l31_ast_numero ends as the
            ' count of stored pointers.
            If (indtrovato = 1) Then
                l31_ast_numero = l31_ast_numero + 1
                l31_ast_pun3D(l31_ast_numero - 1) = indast
            End If
        Next

    End Sub

    '=============================================================
    '
    '  subr: l10_reset_database : effettua il reset dei dati di
    '        questo pannello
    '
    '
    '=============================================================
    Sub l10_reset_database()

        Dim indmat, indparete As Integer

        ' The internal material assignment runs first, because the material search below reads
        ' l32_mat3d, which may depend on it.
        Call l10_mat_assegna_interno()

        l31_mat_classe_servizio = 0
        l31_mat_tipo_legno = 0
        l31_mat_kmodA(0) = 0.6
        l31_mat_kmodA(1) = 0.7
        l31_mat_kmodA(2) = 0.8
        l31_mat_kmodA(3) = 0.9
        l31_mat_kmodA(4) = 1.0
        l31_mat_kdefA = 0.6
        l31_mat_gammaMA = 1.5
        l31_mat_betaCA = 0.2
        l31_mat_tauMinTorsione = 0.01
        l31_mat_riferimentoA = "EN 14081.1"

        l31_sel_nomiaste = NO_generico
        l31_sel_nomastelenco = ""
        l31_fil_automatico = SI_generico
        l31_fil_nomeoutA = "VerAstLegno.txt"
        l31_sel_materiale = -1

        ' Default material is the first one whose name contains "legno", matched
        ' case-insensitively through ToLower. It stays -1 if none matches.
        For indmat = 0 To l32_mat3d.nromat - 1

            If (InStr(l32_mat3d.nome(indmat).ToLower(), "legno") > 0) Then
                l31_sel_materiale = indmat
                Exit For
            End If
        Next

        l31_sel_colore = -1
        l31_sel_desast = -1

        ' Unlike the material loop there is no Exit For, so the last description card containing
        ' "legno" is the one chosen.
        For indparete = 0 To l32_desast3d.nrodesast - 1

            If (InStr(l32_desast3d.descrAst(indparete).ToLower(), "legno") > 0) Then
                l31_sel_desast = indparete
            End If
        Next


        ' The case pointer tables are regenerated after the defaults are set; the info label is
        ' then cleared.
        Call l11_cas_generaPuntatoria3D()

        info_c.ForeColor = Color.Black
        info_c.Text = ""

    End Sub

    '===========================================================
    '
    '   sub   : l10_gen_imposta_canarini
    '
    '           imposta canarini per questo pannello
    '
    '   estesa: c10_gen_imposta_canarini 
    '
    '=========================================================== 
    Public Sub l10_gen_imposta_canarini()

        ToolTip1.SetToolTip(Me.sel_nomasteelenco_c, "Nomi aste da verificare")
        ToolTip1.SetToolTip(Me.sel_nomiaste_c, "Attiva la selezione per nomi aste")
        ToolTip1.SetToolTip(Me.cb_materiale_c, "Selezione aste da materiale")
        ToolTip1.SetToolTip(Me.cb_colore_c, "Selezione aste da colore")
        ToolTip1.SetToolTip(Me.cb_desast_c, "Selezione aste da schede descrizioni")

        ToolTip1.SetToolTip(Me.nomfilout_c, "Nome del file relazione-estesa")
        ToolTip1.SetToolTip(Me.nomfilout_sintetico_c, "Nome del file relazione-sintetica")
        ToolTip1.SetToolTip(Me.aprifile_c, "Apri l'ultimo file relazione-estesa generato")
        ToolTip1.SetToolTip(Me.aprifileSintetico_c, "Apri l'ultimo file relazione-sintetica generato")

        ToolTip1.SetToolTip(Me.mat_descrizione_c, "Descrizione materiale")
        ToolTip1.SetToolTip(Me.mat_norma_c, "Norma di riferimento per il materiale corrente")
        ToolTip1.SetToolTip(Me.mat_classe_c, "Classe materiale")
        ToolTip1.SetToolTip(Me.mat_fmk_c, "Resistena caratteristica a flessione")
        ToolTip1.SetToolTip(Me.mat_ft0k_c, "Resistenza caratteristica a trazione - parallela alle fibre")
        ToolTip1.SetToolTip(Me.mat_ft90k_c, "Resistenza caratteristica a trazione - perpendicolare alle fibre")
        ToolTip1.SetToolTip(Me.mat_fc0k_c, "Resistenza caratteristica a compressione - parallela alle fibre")
        ToolTip1.SetToolTip(Me.mat_fc90k_c, "Resistenza caratteristica a compressione - perpendicolare alle fibre")
        ToolTip1.SetToolTip(Me.mat_fvk_c, "Resistenza caratteristica a taglio")
        ToolTip1.SetToolTip(Me.mat_E0m_c, "Modulo elastico parallelo medio")
        ToolTip1.SetToolTip(Me.mat_E005_c, "Modulo elastico parallelo caratteristico")
        ToolTip1.SetToolTip(Me.mat_E90m_c, "Modulo elastico perpendicolare medio")
        ToolTip1.SetToolTip(Me.mat_Gm_c, "Modulo elastico tangenziale medio")
        ToolTip1.SetToolTip(Me.mat_G005_c, "Modulo elastico tangenziale caratteristico")
        ToolTip1.SetToolTip(Me.mat_rok_c, "Massa volumica caratteristica")
        ToolTip1.SetToolTip(Me.mat_rom_c, "Massa volumica media")

        ToolTip1.SetToolTip(Me.classeServizio_c, "Classe di servizio [4.4.6] Tab 4.4.II")
        ToolTip1.SetToolTip(Me.tipolegno_c, "Tipo di legno")
        Dim ind As Integer
        ' The kmod combos and case-association combos are indexed controls, and the tooltip loop
        ' covers indices 0 to 4.
        For ind = 0 To 4
            ToolTip1.SetToolTip(Me.cb_kmod_(ind), "Coefficiente correttivo della resistenza [4.4.6]")
            ToolTip1.SetToolTip(Me.cb_casi3D_(ind), "Associazione casi-classi di durata")
        Next

        ToolTip1.SetToolTip(Me.riferimento_c, "Riferimento normativo per il tipo di legno [4.4.6] Tab. 4.4.IV")
        ToolTip1.SetToolTip(Me.gammaM_c, "Coefficiente parziale del materiale [4.4.6] Tab. 4.4.III")
        ToolTip1.SetToolTip(Me.kdef_c, "Coefficiente di deformabilita' [4.4.7] Tab. 4.4.V")
        ToolTip1.SetToolTip(Me.betaC_c, "Coefficiente di imperfezione per l'instabilita' flessionale [4.4.8.2.2]")
        ToolTip1.SetToolTip(Me.tauMinTor_c, "Tau minima di torsione al di sotto della quale si applica la formula (4.4.8) anziche' la (4.4.10)")


        ToolTip1.SetToolTip(Me.reset_casi_c, "Reset delle associazioni CASI-CLASSI DI DURATA")
        ToolTip1.SetToolTip(Me.modifica_casi_c, "Modifica delle associazioni CASI-CLASSI DI DURATA")

        ToolTip1.SetToolTip(Me.stampaestesa_c, "Attiva la stampa estesa")
        ToolTip1.SetToolTip(Me.esegui_c, "Esegui il calcolo e salva le impostazioni del pannello")
        ToolTip1.SetToolTip(Me.chiudi_c, "Salva le impostazioni del pannello e chiudi")
        ToolTip1.SetToolTip(Me.annulla_c, "Chiudi il pannello senza salvare le impostazioni")
        ToolTip1.SetToolTip(Me.reset_c, "Reset del pannello")
        ToolTip1.SetToolTip(Me.manuale_c, "Manuale utente")

        ToolTip1.SetToolTip(Me.aiuto_tabMatNorma_c, "[11.7] Tab. 11.7.I")

    End Sub

    '=========================================================
    '
    '   EstesaF: l10_cas_coerenticon3D_
    '
    '   questa funzione confronta i nomi casi attuali con
    '   quelli del 3D e ne verifica la coerenza
    '
    '   Dummy: vuota
    '
    '   Ritorno: 1   se casi coerenti
    '            0   in caso contrario
    '
    '   Note: implementato con p12_cas_leggidatids
    '
    '   .V.14.10.25
    '
    '=========================================================
    Public Function l10_cas_coerenticon3D_() As Integer

        Dim ok As Integer
        Dim indcas As Integer
        Dim cas1 As String
        Dim cas2 As String

        ok = SI_generico

        ' Cases are coherent only if the counts match, the names match position by position
        ' (case-sensitive), and the TIPOVER values match ignoring letter case. A single mismatch
        ' stops the scan.
        If (l31_cas3D_numero = l32_casi3d.nrocas_cas) Then

            For indcas = 0 To l31_cas3D_numero - 1

                If (l31_cas3D_nome(indcas) <> l32_casi3d.nomcas_cas(indcas)) Then
                    ok = NO_generico
                    Exit For
                End If

                ' The same extraction is applied to the panel copy and to the 3D copy of the
                ' additional info, so both sides are compared on identical terms.
                cas1 = estraistringadiretto_(l31_cas3D_infagg(indcas), _
                                              "TIPOVER", _
                                              "", _
                                              0, _
                                              0)

                cas2 = estraistringadiretto_(l32_casi3d.infagg_cas(indcas), _
                                              "TIPOVER", _
                                              "", _
                                              0, _
                                              0)

                ' LCase makes the TIPOVER comparison insensitive to letter case, unlike the
                ' case-name comparison above.
                If (LCase(cas1) <> LCase(cas2)) Then
                    ok = NO_generico
                    Exit For
                End If

            Next

        Else
            ok = NO_generico
        End If

        l10_cas_coerenticon3D_ = ok

    End Function

    '=========================================================
    '
    '   EstesaF: l10_cas_leggisollecitazioni
    '
    '   per l'asta in esame carica foze e momenti per ogni caso e per ogni progressiva
    '
    '   nomeasta     Dummy: numero dell'asta 
    '   ritorno      Dummy: 0 errore / 1 OK
    '
    '   .V.14.12.25
    '
    '=========================================================
    Public Sub l10_cas_leggisollecitazioni(ByVal nomeasta As Integer, _
                                            ByRef ritorno As Integer)

        Dim indcas As Integer
        Dim indastele As Integer
        Dim punini As Integer
        Dim ris3d As p_leggi3D.LegAst


        ris3d = New p_leggi3D.LegAst

        punini = 0

        ' Inactive cases (duration class -1) are not read. Their l31_cas_punini and l31_cas_nroses
        ' entries are not updated, and the flat arrays get no rows for them. If no case is active,
        ' ritorno is left as passed in.
        For indcas = 0 To l31_cas3D_numero - 1
            If (l31_cas3D_puncladur(indcas) <> -1) Then

                ris3d.LegAst(p_gest.gest.Gestionale.ge2_dir.dirlav, _
                             1, _
                             l31_cas3D_nome(indcas), _
                             ritorno)
                If (ritorno = NO_generico) Then
                    Exit Sub
                End If

                ' Every case must have the same number of progressives as the panel expects.
                ' Otherwise the loading stops with ritorno = NO_generico, leaving the arrays
                ' partly filled.
                If (l31_cas_nropro <> ris3d.nropro) Then
                    MsgBox("Numero di progressive incoerente!", MsgBoxStyle.Critical, _
                           "Lettura caso di carico: " & l31_cas3D_nome(indcas))
                    ritorno = NO_generico
                    Exit Sub
                End If

                ' Records where this case's block starts in the flat arrays and how many check
                ' points it has per progressive; l10_cas_posizionesestetto_ relies on both.
                l31_cas_punini(indcas) = punini
                l31_cas_nroses(indcas) = ris3d.nroses

                ' Every result row whose bar name equals nomeasta is copied, in the order the rows
                ' come, as the next consecutive slot starting at punini. The block layout
                ' therefore follows the row order of the results.
                For indastele = 0 To ris3d.nroele - 1

                    If (ris3d.nomast(indastele) = nomeasta) Then
                        l31_cas_forx(punini) = ris3d.forx(indastele)
                        l31_cas_fory(punini) = ris3d.fory(indastele)
                        l31_cas_forz(punini) = ris3d.forz(indastele)

                        l31_cas_momx(punini) = ris3d.momx(indastele)
                        l31_cas_momy(punini) = ris3d.momy(indastele)
                        l31_cas_momz(punini) = ris3d.momz(indastele)

                        ' punini is passed to incrIndice_ with the upper bound of l31_cas_forx; a
                        ' NO_generico return stops the loading before the arrays are overrun.
                        ritorno = incrIndice_(punini, _
                                              UBound(l31_cas_forx), _
                                              "numero sestetti per asta", 1, 0)
                        If (ritorno = NO_generico) Then
                            Exit Sub
                        End If

                    End If

                Next
            End If
        Next

    End Sub
    '=========================================================
    '
    '   estesa: l10_cas_colorelabel
    '
    '   Se casi coerenti, scrive la label di colore nero,
    '   altrimenti scrive in rosso
    '
    Public Sub l10_cas_colorelabel()

        ' Red marks that the stored case associations no longer match the 3D cases.
        If l10_cas_coerenticon3D_() = SI_generico Then
            casiLabel_c.ForeColor = Color.Black
        Else
            casiLabel_c.ForeColor = Color.Red
        End If

    End Sub

    '=========================================================
    '
    '   EstesaF: l10_cas_fx_
    '
    '=========================================================
    Function l10_cas_fx_(ByVal puncas As Integer, _
                         ByVal punpro As Integer, _
                         ByVal punses As Integer) As Double

        ' All six accessors read the flat arrays filled by l10_cas_leggisollecitazioni through the
        ' same position formula, so they share its bounds rules.
        l10_cas_fx_ = l31_cas_forx(l10_cas_posizionesestetto_(puncas, punpro, punses))

    End Function

    Function l10_cas_fy_(ByVal puncas As Integer, _
                         ByVal punpro As Integer, _
                         ByVal punses As Integer) As Double

        l10_cas_fy_ = l31_cas_fory(l10_cas_posizionesestetto_(puncas, punpro, punses))

    End Function
    Function l10_cas_fz_(ByVal puncas As Integer, _
                         ByVal punpro As Integer, _
                         ByVal punses As Integer) As Double

        l10_cas_fz_ = l31_cas_forz(l10_cas_posizionesestetto_(puncas, punpro, punses))

    End Function
    Function l10_cas_mx_(ByVal puncas As Integer, _
                         ByVal punpro As Integer, _
                         ByVal punses As Integer) As Double

        l10_cas_mx_ = l31_cas_momx(l10_cas_posizionesestetto_(puncas, punpro, punses))

    End Function
    Function l10_cas_my_(ByVal puncas As Integer, _
                         ByVal punpro As Integer, _
                         ByVal punses As Integer) As Double

        l10_cas_my_ = l31_cas_momy(l10_cas_posizionesestetto_(puncas, punpro, punses))

    End Function
    Function l10_cas_mz_(ByVal puncas As Integer, _
                         ByVal punpro As Integer, _
                         ByVal punses As Integer) As Double

        l10_cas_mz_ = l31_cas_momz(l10_cas_posizionesestetto_(puncas, punpro, punses))

    End Function

    '=========================================================
    '
    '   EstesaF: l10_cas_posizionesestetto_
    '
    '   Ritorna la posizione dell'estremo di verifica selezionato
    '   partendo dagli indici di caso, progressiva e sestetto
    '
    '   puncas    Dummy: Indice puntauto dei casi di carico
    '   punpro    Dummy:  "       "         Progressive partendo da inizio asta
    '   punses    Dummy:  "       "         Sestetto di verifica
    '
    '   N.B.: la function non va in errore qualora determini una posizione
    '         scorretta in relazione alla memoria allocata!
    '
    '   Ritorno: puntatore posizione sestetto di verifica selezionato
    '
    '   .V.14.07.18
    '
    '=========================================================
    Public Function l10_cas_posizionesestetto_(ByVal puncas As Integer, _
                         ByVal punpro As Integer, _
                         ByVal punses As Integer) As Integer

        ' Flat position = start of the case block + progressive × points per progressive + point.
        ' Example: punini 40, nroses 3, punpro 2, punses 1 give 47. No bounds check is made, and a
        ' case that was not loaded returns whatever stale start it holds.
        l10_cas_posizionesestetto_ = l31_cas_punini(puncas) + _
                                     l31_cas_nroses(puncas) * punpro + punses
    End Function

End Class

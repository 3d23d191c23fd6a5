' Classifies one load combination of a wall model against a chosen check, returning Superata,
' NonSuperata or Nessuno. It also passes back the smallest and largest safety factor through fsmin
' and fsmax. Each case of the Select Case reads factors already stored in module-level RIS_ result
' arrays, indexed by section, anchor or pile and by the combination ccas. Each case first gathers
' the extreme factors and hands them to RisultatiPerCasoCorreggiFsMinMax, and only then asks the
' two-argument RisultatiPerCaso call whether a verdict is wanted. The result arrays, the ESG1_
' wall description and the g_dp global parameters must therefore be filled before this function
' runs.
Imports System.Math

Namespace TorreVik
Partial Module Module1_mur

    ''' <summary>
    ''' tipo_ver picks the check and ccas is the combination index used as a column in the result
    ''' arrays. indogg at its default of -1 means every anchor or pile; a value of 0 or more selects
    ''' one. For the two ArmaturaFissaggio checks, indogg 0 and 1 pick a ratio and any other value
    ''' picks a stored factor. fsmin and fsmax are outputs written on every path.
    ''' </summary>
    Public Function RisultatiPerCaso(ByVal tipo_ver As TipoVerificaMuro, ByVal ccas As Integer, Optional ByVal indogg As Integer = -1, Optional ByRef fsmin As Double = 0, Optional ByRef fsmax As Double = 0) As RisultatoVerificaMuro

        ' Resetting here means Case Else, and any path that never assigns the factors, hands back
        ' 0 for both.
        fsmin = 0
        fsmax = 0

        Select Case tipo_ver

            ' The stem cases seed both extremes from section 1 and scan 1 through RIS_num_elv - 2,
            ' so the first and last stations never count. The first loop pass compares section 1
            ' with itself, which is harmless. Example: RIS_num_elv = 5 reads sections 1, 2 and 3;
            ' RIS_num_elv = 2 leaves the loop empty, so only section 1 counts.
            Case TipoVerificaMuro.FustoPressoFlessione
                fsmax = RIS_sol_elv_S_Mom_fs(1, ccas)
                fsmin = RIS_sol_elv_S_Mom_fs(1, ccas)
                For i As Integer = 1 To RIS_num_elv - 2
                    fsmax = Max(fsmax, RIS_sol_elv_S_Mom_fs(i, ccas))
                    fsmin = Min(fsmin, RIS_sol_elv_S_Mom_fs(i, ccas))
                Next
                ' The correction runs before the verdict, so the tests below see the adjusted
                ' fsmin. The caller also receives the adjusted values even when the result is
                ' Nessuno.
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                ' A verdict is given only when this two-argument RisultatiPerCaso call evaluates
                ' true. Otherwise the factors are still returned, but the result is Nessuno.
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    ' A non-positive RIS_ER_fs for the combination fails the check whatever the
                    ' factors are. Otherwise the check passes only when fsmin is strictly above 1,
                    ' so 1.00 gives NonSuperata and 1.01 gives Superata; the same rule repeats in
                    ' most cases below.
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin > 1 Then
                        Return RisultatoVerificaMuro.Superata
                    End If
                    Return RisultatoVerificaMuro.NonSuperata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.FustoTaglio
                Dim fs As Double = RIS_sol_elv_S_Tag_fs(1, ccas)
                ' When both fe_stf_si and fe_stf_intcls_si are set, each section's shear factor is
                ' the smaller of RIS_sol_elv_S_Tag_fs and RIS_sol_elv_S_TagIn_fs. For example, 1.8
                ' and 1.3 give 1.3. Otherwise only the first array counts.
                If fe_stf_si AndAlso fe_stf_intcls_si Then
                    fs = Min(fs, RIS_sol_elv_S_TagIn_fs(1, ccas))
                End If
                fsmax = fs
                fsmin = fs
                ' Unlike the other stem cases, this loop builds each section's combined factor in
                ' fs before updating the extremes, so both arrays are read at the same index.
                For i As Integer = 1 To RIS_num_elv - 2
                    fs = RIS_sol_elv_S_Tag_fs(i, ccas)
                    If fe_stf_si AndAlso fe_stf_intcls_si Then
                        fs = Min(fs, RIS_sol_elv_S_TagIn_fs(i, ccas))
                    End If
                    fsmax = Max(fsmax, fs)
                    fsmin = Min(fsmin, fs)
                Next
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin > 1 Then
                        Return RisultatoVerificaMuro.Superata
                    End If
                    Return RisultatoVerificaMuro.NonSuperata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.FustoTensioneLimCls
                ' The concrete stress check is computed only for Tipo_Muro.a_ca; any other wall
                ' type returns Nessuno with both factors set to 0.
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    fsmax = RIS_sol_elv_TensCls_fs(1, ccas)
                    fsmin = RIS_sol_elv_TensCls_fs(1, ccas)
                    For i As Integer = 1 To RIS_num_elv - 2
                        fsmax = Max(fsmax, RIS_sol_elv_TensCls_fs(i, ccas))
                        fsmin = Min(fsmin, RIS_sol_elv_TensCls_fs(i, ccas))
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.FustoTensioneLimAcciaio
                ' Same gate and section range as the concrete stress check, reading the steel
                ' stress factors instead.
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    fsmax = RIS_sol_elv_TensAcc_fs(1, ccas)
                    fsmin = RIS_sol_elv_TensAcc_fs(1, ccas)
                    For i As Integer = 1 To RIS_num_elv - 2
                        fsmax = Max(fsmax, RIS_sol_elv_TensAcc_fs(i, ccas))
                        fsmin = Min(fsmin, RIS_sol_elv_TensAcc_fs(i, ccas))
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.FustoFessure
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    ' This case also needs global flag ParBoolean(25). When the flag is off, even
                    ' an a_ca wall returns Nessuno with factors 0.
                    If g_dp.ParGlo(0).ParBoolean(25) Then
                        fsmax = RIS_sol_elv_Tens_AF_fs(1, ccas)
                        fsmin = RIS_sol_elv_Tens_AF_fs(1, ccas)
                        For i As Integer = 1 To RIS_num_elv - 2
                            fsmax = Max(fsmax, RIS_sol_elv_Tens_AF_fs(i, ccas))
                            fsmin = Min(fsmin, RIS_sol_elv_Tens_AF_fs(i, ccas))
                        Next
                        RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                        If RisultatiPerCaso(tipo_ver, ccas) Then
                            If RIS_ER_fs(ccas) <= 0 Then
                                Return RisultatoVerificaMuro.NonSuperata
                            End If
                            If fsmin > 1 Then
                                Return RisultatoVerificaMuro.Superata
                            End If
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        Return RisultatoVerificaMuro.Nessuno
                    End If
                    fsmax = 0
                    fsmin = 0
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.FondPressoFlessione
                ' The foundation checks run for a_ca and a_fusmur_fonca. The factors start at 1,
                ' so if every station below is skipped the caller gets 1 for both. Any verdict is
                ' then NonSuperata, because 1 is not greater than 1.
                If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    fsmax = 1
                    fsmin = 1
                    Dim trovato As Boolean = False
                    Dim sporgenzaDx As Double = 0
                    Dim sporgenzaSx As Double = 0
                    ' The overhangs widen the skipped band below and stay 0 unless ESG1_tipo is
                    ' a_muratura. With ESG1_mensF_tipo 0, one value serves both sides; with 1, the
                    ' right and left sides take separate values; any other tipo leaves both at 0.
                    If ESG1_tipo = Tipo_Muro.a_muratura Then
                        If ESG1_mensF_tipo = 0 Then
                            sporgenzaDx = ESG1_mensF_0_c
                            sporgenzaSx = ESG1_mensF_0_c
                        ElseIf ESG1_mensF_tipo = 1 Then
                            sporgenzaDx = ESG1_mensF_1_c
                            sporgenzaSx = ESG1_mensF_1_e
                        End If
                    End If
                    ' Unlike the stem scan, every foundation station from 0 to RIS_num_fnd - 1 is
                    ' a candidate; the filter below decides which ones count.
                    For i As Integer = 0 To RIS_num_fnd - 1
                        ' A station is skipped when its abscissa lies strictly between the x
                        ' coordinates (column 0 of f2d.fem_nod) of nodes FEM_pFsx0 and FEM_pFdx0,
                        ' widened by the overhangs. Example: nodes at 1.0 and 1.6 with no overhang
                        ' and stations 0.5, 1.0, 1.3, 2.0 keep 0.5, 1.0 and 2.0, since edge values
                        ' are not strictly inside.
                        If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) - sporgenzaSx And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) + sporgenzaDx Then
                            Continue For
                        End If
                        ' trovato lets the first kept station seed both extremes in place of the
                        ' starting 1. A lone factor of 0.8 therefore yields fsmin = fsmax = 0.8
                        ' rather than a max of 1.
                        If Not trovato Then
                            fsmax = RIS_sol_fnd_S_Mom_fs(i, ccas)
                            fsmin = RIS_sol_fnd_S_Mom_fs(i, ccas)
                            trovato = True
                        Else
                            fsmax = Max(fsmax, RIS_sol_fnd_S_Mom_fs(i, ccas))
                            fsmin = Min(fsmin, RIS_sol_fnd_S_Mom_fs(i, ccas))
                        End If
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.FondTaglio
                ' AndAlso binds tighter than OrElse, so the gate reads: any type other than
                ' a_muratura, or a_muratura when global flag ParBoolean(10) is set.
                If ESG1_tipo <> Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_muratura AndAlso g_dp.ParGlo(0).ParBoolean(10) Then
                    fsmax = 1
                    fsmin = 1
                    Dim trovato As Boolean = False
                    For i As Integer = 0 To RIS_num_fnd - 1
                        ' Same skipped band as the bending check, but without overhangs: only the
                        ' two node abscissas bound it.
                        If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) Then
                            Continue For
                        End If
                        If Not trovato Then
                            fsmax = RIS_sol_fnd_S_Tag_fs(i, ccas)
                            fsmin = RIS_sol_fnd_S_Tag_fs(i, ccas)
                            trovato = True
                        Else
                            fsmax = Max(fsmax, RIS_sol_fnd_S_Tag_fs(i, ccas))
                            fsmin = Min(fsmin, RIS_sol_fnd_S_Tag_fs(i, ccas))
                        End If
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.FondTensioneLimCls
                ' The concrete stress check on the foundation uses the same wall-type gate and
                ' no-overhang band as the steel and crack checks that follow.
                If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    fsmax = 1
                    fsmin = 1
                    Dim trovato As Boolean = False
                    For i As Integer = 0 To RIS_num_fnd - 1
                        If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) Then
                            Continue For
                        End If
                        If Not trovato Then
                            fsmax = RIS_sol_fnd_TensCls_fs(i, ccas)
                            fsmin = RIS_sol_fnd_TensCls_fs(i, ccas)
                            trovato = True
                        Else
                            fsmax = Max(fsmax, RIS_sol_fnd_TensCls_fs(i, ccas))
                            fsmin = Min(fsmin, RIS_sol_fnd_TensCls_fs(i, ccas))
                        End If
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.FondTensioneLimAcciaio
                If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    fsmax = 1
                    fsmin = 1
                    Dim trovato As Boolean = False
                    For i As Integer = 0 To RIS_num_fnd - 1
                        If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) Then
                            Continue For
                        End If
                        If Not trovato Then
                            ' The steel stress factors follow the same trovato seeding, so the
                            ' initial 1 survives only when no station lies outside the band.
                            fsmax = RIS_sol_fnd_TensAcc_fs(i, ccas)
                            fsmin = RIS_sol_fnd_TensAcc_fs(i, ccas)
                            trovato = True
                        Else
                            fsmax = Max(fsmax, RIS_sol_fnd_TensAcc_fs(i, ccas))
                            fsmin = Min(fsmin, RIS_sol_fnd_TensAcc_fs(i, ccas))
                        End If
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.FondFessure
                If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    ' The foundation crack check is further gated by global flag ParBoolean(26);
                    ' with the flag off the result is Nessuno with factors 0.
                    If g_dp.ParGlo(0).ParBoolean(26) Then
                        fsmax = 1
                        fsmin = 1
                        Dim trovato As Boolean = False
                        For i As Integer = 0 To RIS_num_fnd - 1
                            If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) Then
                                Continue For
                            End If
                            If Not trovato Then
                                fsmax = RIS_sol_fnd_Tens_AF_fs(i, ccas)
                                fsmin = RIS_sol_fnd_Tens_AF_fs(i, ccas)
                                trovato = True
                            Else
                                fsmax = Max(fsmax, RIS_sol_fnd_Tens_AF_fs(i, ccas))
                                fsmin = Min(fsmin, RIS_sol_fnd_Tens_AF_fs(i, ccas))
                            End If
                        Next
                        RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                        If RisultatiPerCaso(tipo_ver, ccas) Then
                            If RIS_ER_fs(ccas) <= 0 Then
                                Return RisultatoVerificaMuro.NonSuperata
                            End If
                            If fsmin > 1 Then
                                Return RisultatoVerificaMuro.Superata
                            End If
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        Return RisultatoVerificaMuro.Nessuno
                    End If
                    fsmax = 0
                    fsmin = 0
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.AliCAPPressoFlessione
                ' The wing checks read the RIS_sol_Ali_ arrays over the same 1 to RIS_num_elv - 2
                ' range as the stem, and only for a_ca walls.
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    fsmax = RIS_sol_Ali_Mom_FS(1, ccas)
                    fsmin = RIS_sol_Ali_Mom_FS(1, ccas)
                    For i As Integer = 1 To RIS_num_elv - 2
                        fsmax = Max(fsmax, RIS_sol_Ali_Mom_FS(i, ccas))
                        fsmin = Min(fsmin, RIS_sol_Ali_Mom_FS(i, ccas))
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.AliCAPTaglio
                ' The shear factors for the wing follow the same seeding from index 1 and the same
                ' verdict rule.
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    fsmax = RIS_sol_Ali_Tag_FS(1, ccas)
                    fsmin = RIS_sol_Ali_Tag_FS(1, ccas)
                    For i As Integer = 1 To RIS_num_elv - 2
                        fsmax = Max(fsmax, RIS_sol_Ali_Tag_FS(i, ccas))
                        fsmin = Min(fsmin, RIS_sol_Ali_Tag_FS(i, ccas))
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.AliCAPTensioneLimCls
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    fsmax = RIS_sol_Ali_TensCls_fs(1, ccas)
                    fsmin = RIS_sol_Ali_TensCls_fs(1, ccas)
                    For i As Integer = 1 To RIS_num_elv - 2
                        fsmax = Max(fsmax, RIS_sol_Ali_TensCls_fs(i, ccas))
                        fsmin = Min(fsmin, RIS_sol_Ali_TensCls_fs(i, ccas))
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.AliCAPTensioneLimAcciaio
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    fsmax = RIS_sol_Ali_TensAcc_fs(1, ccas)
                    fsmin = RIS_sol_Ali_TensAcc_fs(1, ccas)
                    For i As Integer = 1 To RIS_num_elv - 2
                        fsmax = Max(fsmax, RIS_sol_Ali_TensAcc_fs(i, ccas))
                        fsmin = Min(fsmin, RIS_sol_Ali_TensAcc_fs(i, ccas))
                    Next
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.AliCAPFessure
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    ' The wing crack check also needs global flag ParBoolean(27); without it the
                    ' result is Nessuno with factors 0.
                    If g_dp.ParGlo(0).ParBoolean(27) Then
                        fsmax = RIS_sol_Ali_Tens_AF_fs(1, ccas)
                        fsmin = RIS_sol_Ali_Tens_AF_fs(1, ccas)
                        For i As Integer = 1 To RIS_num_elv - 2
                            fsmax = Max(fsmax, RIS_sol_Ali_Tens_AF_fs(i, ccas))
                            fsmin = Min(fsmin, RIS_sol_Ali_Tens_AF_fs(i, ccas))
                        Next
                        RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                        If RisultatiPerCaso(tipo_ver, ccas) Then
                            If RIS_ER_fs(ccas) <= 0 Then
                                Return RisultatoVerificaMuro.NonSuperata
                            End If
                            If fsmin > 1 Then
                                Return RisultatoVerificaMuro.Superata
                            End If
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        Return RisultatoVerificaMuro.Nessuno
                    End If
                    fsmax = 0
                    fsmin = 0
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.GeoCapacitaPortanteDrenata
                ' When both the applied and the limit value for the combination are zero, there is
                ' nothing to compare. The factors become 100 and Nessuno is returned before the
                ' correction step.
                If RIS_Cp_QappD(ccas) = 0 AndAlso RIS_Cp_QlimD(ccas) = 0 Then
                    fsmin = 100
                    fsmax = 100
                    Return RisultatoVerificaMuro.Nessuno
                End If
                ' With piles present and global index parameter 3 equal to 1, the pile factor
                ' RIS_Cp_fpp_Fs_d is used; otherwise RIS_Cp_Fs_d is used. Either way, both
                ' extremes hold the same single value.
                If ESG1_pali_si AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1 Then
                    fsmin = RIS_Cp_fpp_Fs_d(ccas)
                    fsmax = fsmin
                Else
                    fsmin = RIS_Cp_Fs_d(ccas)
                    fsmax = fsmin
                End If
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    ' An infinite fsmin gives Nessuno instead of a pass. NaN lands there too,
                    ' because any comparison with NaN is false.
                    If fsmin < Double.PositiveInfinity Then
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.GeoCapacitaPortanteNonDrenata
                ' The undrained case has the same structure, reading the undrained applied, limit
                ' and factor arrays.
                If RIS_Cp_QappND(ccas) = 0 AndAlso RIS_Cp_QlimND(ccas) = 0 Then
                    fsmin = 100
                    fsmax = 100
                    Return RisultatoVerificaMuro.Nessuno
                End If
                If ESG1_pali_si AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1 Then
                    fsmin = RIS_Cp_fpp_Fs_nd(ccas)
                    fsmax = fsmin
                Else
                    fsmin = RIS_Cp_Fs_nd(ccas)
                    fsmax = fsmin
                End If
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin < Double.PositiveInfinity Then
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.GeoScorrimentoDrenato
                ' Sliding reads one factor per combination, so fsmin and fsmax are equal before
                ' the correction.
                fsmin = RIS_Sc_Fs_d(ccas)
                fsmax = RIS_Sc_Fs_d(ccas)
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                ' When FEM_temp_fndbloc is set, the factors are still computed and corrected, but
                ' no verdict is given.
                If FEM_temp_fndbloc Then
                    Return RisultatoVerificaMuro.Nessuno
                End If
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin < Double.PositiveInfinity Then
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.GeoScorrimentoNonDrenato
                ' The undrained sliding case mirrors the drained one, including the
                ' FEM_temp_fndbloc early exit and the infinity test.
                fsmin = RIS_Sc_Fs_nd(ccas)
                fsmax = RIS_Sc_Fs_nd(ccas)
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If FEM_temp_fndbloc Then
                    Return RisultatoVerificaMuro.Nessuno
                End If
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin < Double.PositiveInfinity Then
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.GeoRibaltamento
                fsmin = 0
                fsmax = 0
                ' The factor is RIS_ER_Mmom_s divided by RIS_ER_Mmom_r, for example 150 / 100 =
                ' 1.5. A zero or negative divisor is never used; 100 is stored instead.
                If RIS_ER_Mmom_r(ccas) > 0 Then
                    fsmin = RIS_ER_Mmom_s(ccas) / RIS_ER_Mmom_r(ccas)
                    fsmax = fsmin
                Else
                    fsmin = 100
                    fsmax = 100
                End If
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    ' Unlike the other checks, only a strictly negative RIS_ER_fs fails, and fsmin
                    ' equal to 1 passes: 1.0 gives Superata and 0.99 gives NonSuperata.
                    If RIS_ER_fs(ccas) < 0 OrElse fsmin < 1 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Superata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.GeoStabilitaGlobale
                ' RIS_Sp_Ic(ccas) serves as the second index into RIS_Sp_FsCen; when it is
                ' negative there is no entry to read, so the factors are 0.
                If RIS_Sp_Ic(ccas) < 0 Then
                    fsmin = 0
                    fsmax = 0
                Else
                    fsmin = RIS_Sp_FsCen(ccas, RIS_Sp_Ic(ccas))
                    fsmax = RIS_Sp_FsCen(ccas, RIS_Sp_Ic(ccas))
                End If
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    ' Without an index, the check fails if STB1_Ctr_num is positive and gives
                    ' Nessuno otherwise. The pass test reads RIS_Sp_FsCen directly rather than the
                    ' corrected fsmin, and RIS_ER_fs is not consulted in this case.
                    If RIS_Sp_Ic(ccas) < 0 Then
                        If STB1_Ctr_num > 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        Return RisultatoVerificaMuro.Nessuno
                    End If
                    If RIS_Sp_FsCen(ccas, RIS_Sp_Ic(ccas)) > 1 Then
                        Return RisultatoVerificaMuro.Superata
                    End If
                    Return RisultatoVerificaMuro.NonSuperata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.Dente
                ' One stored factor per combination, judged by the usual RIS_ER_fs and strict
                ' greater-than-1 rule.
                fsmin = RIS_D_FS(ccas)
                fsmax = RIS_D_FS(ccas)
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin > 1 Then
                        Return RisultatoVerificaMuro.Superata
                    End If
                    Return RisultatoVerificaMuro.NonSuperata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.TiranteBulbo
                Dim resistenza, sollecitazione As Double
                ' An indogg below 0 scans anchors 0 to ESG1_tirt_num - 1, with anchor 0 seeding
                ' both extremes; otherwise only anchor indogg is read.
                If indogg < 0 Then
                    resistenza = RIS_Tir_tma(0, ccas)
                    ' The demand on one anchor is RIS_Tir_nor scaled by ESG1_tirt_dst_T and
                    ' divided by ESG1_intmod_val. Example: RIS_Tir_tma 200, RIS_Tir_nor 50,
                    ' ESG1_tirt_dst_T 2 and ESG1_intmod_val 1 give a demand of 100 and a factor of
                    ' 2. Because these are Double values, a zero demand produces Infinity or NaN
                    ' rather than an exception.
                    sollecitazione = RIS_Tir_nor(0, ccas) * ESG1_tirt_dst_T(0) / ESG1_intmod_val
                    fsmin = resistenza / sollecitazione
                    fsmax = fsmin
                    For i As Integer = 1 To ESG1_tirt_num - 1
                        resistenza = RIS_Tir_tma(i, ccas)
                        sollecitazione = RIS_Tir_nor(i, ccas) * ESG1_tirt_dst_T(i) / ESG1_intmod_val
                        fsmin = Min(fsmin, resistenza / sollecitazione)
                        fsmax = Max(fsmax, resistenza / sollecitazione)
                    Next
                Else
                    resistenza = RIS_Tir_tma(indogg, ccas)
                    sollecitazione = RIS_Tir_nor(indogg, ccas) * ESG1_tirt_dst_T(indogg) / ESG1_intmod_val
                    fsmin = resistenza / sollecitazione
                    fsmax = fsmin
                End If
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin > 1 Then
                        Return RisultatoVerificaMuro.Superata
                    End If
                    Return RisultatoVerificaMuro.NonSuperata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.TiranteAcciaio
                Dim tmax As Double = 0
                ' The steel strength comes from the EC material value when NOR_nor is
                ' NormativaUsata.EC, and from the NTC value for any other setting.
                If NOR_nor = NormativaUsata.EC Then
                    tmax = MAT1_EC_tirt_Tmax_usato
                Else
                    tmax = MAT1_NTC_tirt_Tmax_usato
                End If
                Dim resistenza, sollecitazione As Double
                If indogg < 0 Then
                    ' The capacity is bar area times strength, for example area 1.5 and tmax 400
                    ' give 600. The demand is built exactly as in the bond check above.
                    resistenza = ESG1_tirt_Area(0) * tmax
                    sollecitazione = RIS_Tir_nor(0, ccas) * ESG1_tirt_dst_T(0) / ESG1_intmod_val
                    fsmin = resistenza / sollecitazione
                    fsmax = fsmin
                    For i As Integer = 1 To ESG1_tirt_num - 1
                        resistenza = ESG1_tirt_Area(i) * tmax
                        sollecitazione = RIS_Tir_nor(i, ccas) * ESG1_tirt_dst_T(i) / ESG1_intmod_val
                        fsmin = Min(fsmin, resistenza / sollecitazione)
                        fsmax = Max(fsmax, resistenza / sollecitazione)
                    Next
                Else
                    resistenza = ESG1_tirt_Area(indogg) * tmax
                    sollecitazione = RIS_Tir_nor(indogg, ccas) * ESG1_tirt_dst_T(indogg) / ESG1_intmod_val
                    fsmin = resistenza / sollecitazione
                    fsmax = fsmin
                End If
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin > 1 Then
                        Return RisultatoVerificaMuro.Superata
                    End If
                    Return RisultatoVerificaMuro.NonSuperata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.PaloResistenzaCompressione
                ' For all piles, the check applies only if at least one pile has RIS_Cp_pal_N <=
                ' 0, the sign this case treats as compression. If none does, the factors are 100
                ' and Nessuno is returned.
                If indogg < 0 Then
                    Dim trovato As Boolean = False
                    For i As Integer = 0 To ESG1_pali_num - 1
                        If RIS_Cp_pal_N(ccas, i) <= 0 Then
                            trovato = True
                            Exit For
                        End If
                    Next
                    If Not trovato Then
                        fsmin = 100
                        fsmax = 100
                        Return RisultatoVerificaMuro.Nessuno
                    End If
                    ' Once the check applies, the extremes span every pile's RIS_Cp_pal_Fsc, not
                    ' only the compressed ones. Index 0 seeds the extremes and is compared again
                    ' in the loop.
                    fsmin = RIS_Cp_pal_Fsc(ccas, 0)
                    fsmax = fsmin
                    For i As Integer = 0 To ESG1_pali_num - 1
                        fsmin = Min(fsmin, RIS_Cp_pal_Fsc(ccas, i))
                        fsmax = Max(fsmax, RIS_Cp_pal_Fsc(ccas, i))
                    Next
                Else
                    ' A single pile with positive RIS_Cp_pal_N is not under compression, so it
                    ' gets factors of 100 and Nessuno.
                    If RIS_Cp_pal_N(ccas, indogg) > 0 Then
                        fsmin = 100
                        fsmax = 100
                        Return RisultatoVerificaMuro.Nessuno
                    End If
                    fsmin = RIS_Cp_pal_Fsc(ccas, indogg)
                    fsmax = fsmin
                End If
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin > 1 Then
                        Return RisultatoVerificaMuro.Superata
                    End If
                    Return RisultatoVerificaMuro.NonSuperata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.PaloResistenzaTrazione
                ' The tension check mirrors compression: it needs at least one pile with
                ' RIS_Cp_pal_N > 0, or a selected pile with a positive value, before any factor is
                ' read.
                If indogg < 0 Then
                    Dim trovato As Boolean = False
                    For i As Integer = 0 To ESG1_pali_num - 1
                        If RIS_Cp_pal_N(ccas, i) > 0 Then
                            trovato = True
                            Exit For
                        End If
                    Next
                    If Not trovato Then
                        fsmin = 100
                        fsmax = 100
                        Return RisultatoVerificaMuro.Nessuno
                    End If
                    fsmin = RIS_Cp_pal_Fst(ccas, 0)
                    fsmax = fsmin
                    For i As Integer = 0 To ESG1_pali_num - 1
                        fsmin = Min(fsmin, RIS_Cp_pal_Fst(ccas, i))
                        fsmax = Max(fsmax, RIS_Cp_pal_Fst(ccas, i))
                    Next
                Else
                    ' A selected pile with zero or negative RIS_Cp_pal_N is not in tension here,
                    ' so the factors are 100 and the result is Nessuno.
                    If RIS_Cp_pal_N(ccas, indogg) <= 0 Then
                        fsmin = 100
                        fsmax = 100
                        Return RisultatoVerificaMuro.Nessuno
                    End If
                    fsmin = RIS_Cp_pal_Fst(ccas, indogg)
                    fsmax = fsmin
                End If
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin > 1 Then
                        Return RisultatoVerificaMuro.Superata
                    End If
                    Return RisultatoVerificaMuro.NonSuperata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.PaloResistenzaLaterale
                ' The lateral check applies no sign filter: every pile, or the selected one,
                ' contributes its RIS_Cp_pal_Fstr.
                If indogg < 0 Then
                    fsmin = RIS_Cp_pal_Fstr(ccas, 0)
                    fsmax = fsmin
                    For i As Integer = 0 To ESG1_pali_num - 1
                        fsmin = Min(fsmin, RIS_Cp_pal_Fstr(ccas, i))
                        fsmax = Max(fsmax, RIS_Cp_pal_Fstr(ccas, i))
                    Next
                Else
                    fsmin = RIS_Cp_pal_Fstr(ccas, indogg)
                    fsmax = fsmin
                End If
                RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                If RisultatiPerCaso(tipo_ver, ccas) Then
                    If RIS_ER_fs(ccas) <= 0 Then
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    If fsmin > 1 Then
                        Return RisultatoVerificaMuro.Superata
                    End If
                    Return RisultatoVerificaMuro.NonSuperata
                End If
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.ArmaturaFissaggioTiro
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    ' indogg 0 and 1 select a ratio of stored resistance to demand; for example,
                    ' RIS_AFis_arm_a_r1 of 30 over RIS_AFis_tspt of 20 gives 1.5. Any other value,
                    ' including the default -1, takes the stored factor RIS_AFis_arm_a_Fstr, and
                    ' fsmax copies it.
                    If indogg = 0 Then
                        fsmin = RIS_AFis_arm_a_r1(ccas) / RIS_AFis_tspt(ccas)
                    ElseIf indogg = 1 Then
                        fsmin = RIS_AFis_arm_a_r2(ccas) / RIS_AFis_tspt(ccas)
                    Else
                        fsmin = RIS_AFis_arm_a_Fstr(ccas)
                    End If
                    fsmax = fsmin
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            Case TipoVerificaMuro.ArmaturaFissaggioTaglio
                If ESG1_tipo = Tipo_Muro.a_ca Then
                    ' indogg 0 divides RIS_AFis_arm_b_rt by RIS_AFis_ttag, indogg 1 divides
                    ' RIS_AFis_arm_b_rft by RIS_AFis_arm_b_dft, and any other value takes
                    ' RIS_AFis_arm_b_Fstr.
                    If indogg = 0 Then
                        fsmin = RIS_AFis_arm_b_rt(ccas) / RIS_AFis_ttag(ccas)
                    ElseIf indogg = 1 Then
                        fsmin = RIS_AFis_arm_b_rft(ccas) / RIS_AFis_arm_b_dft(ccas)
                    Else
                        fsmin = RIS_AFis_arm_b_Fstr(ccas)
                    End If
                    fsmax = fsmin
                    RisultatiPerCasoCorreggiFsMinMax(fsmin, fsmax)
                    If RisultatiPerCaso(tipo_ver, ccas) Then
                        If RIS_ER_fs(ccas) <= 0 Then
                            Return RisultatoVerificaMuro.NonSuperata
                        End If
                        If fsmin > 1 Then
                            Return RisultatoVerificaMuro.Superata
                        End If
                        Return RisultatoVerificaMuro.NonSuperata
                    End If
                    Return RisultatoVerificaMuro.Nessuno
                End If
                fsmax = 0
                fsmin = 0
                Return RisultatoVerificaMuro.Nessuno

            ' Any check not listed above returns Nessuno, with both factors left at 0 from the
            ' reset at the top.
            Case Else
                Return RisultatoVerificaMuro.Nessuno

        End Select

    End Function

End Module

End Namespace

' Computes soil contact stresses at the vertices of each plinth's footprint polygon (pm_vp_magr)
' by solving a compression-only elastic section for the actions that SollTotali returns.
' CalcolaSigma_SuTerreno_TuttiCasi builds one PfdEc2 section per plinth, storing the polygon in
' reversed order with a closing repeat. It then either writes fixed values for plinths with piles
' or calls CalcolaSigmaPunto_Magr_TC, which stores every vertex stress for every combination and
' sub-case in PL9_ver(ipm).con_pl_sig_magr_TC. The three CalcolaSigmaPunto functions take an
' already built PfdEc2 and keep only the combinations allowed by the active code flags. They
' return the vertex stresses of the case with the lowest vertex stress and stop at the first
' failed solve. All routines share module-level PL1_, PL2_ and PL9_ state and map solver vertex
' indices back to vp through vp.Length - iv.
Imports System.Drawing
Imports System.Windows.Forms
Imports MideVan.Err
Imports IS_MideVanBase
Imports IS_MideVanExtra
Imports MideVan
Imports IS_ProGeo
Imports p_leggi3D
Imports p_calsez

Imports p_gen
Imports IS_Risorse

Partial Module VerificheStrGeo
#Region "routine verifiche strutture calcestruzzo armato"  ' SEMPRE+CONFRONTA

    ''' <summary>
    ''' For each plinth that has a footprint polygon, fills PL9_ver(ipm).con_pl_sig_magr_TC with one
    ''' stress per vertex, combination and sub-case.
    ''' </summary>
    Sub CalcolaSigma_SuTerreno_TuttiCasi(ByVal msg As MideVan.IMsgEsecuzione)

        ' With no load combinations the routine returns at once, and existing per-plinth arrays
        ' keep their contents.
        If PL2_cascar_num = 0 Then Exit Sub
        Dim ipm As Integer
        Dim pfd_Ec2 As pfd_classePrincipale.PfdEc2
        Dim vp() As G2dPunto
        Dim imu As Integer
        For ipm = 0 To PL1_n_plinti - 1
            vp = PL9_ver(ipm).pm_vp_magr
            If vp Is Nothing Then Continue For
            ' A fresh solver object per plinth; its first size argument equals the vp.Length + 1
            ' points written below, which are the polygon plus the closing repeat of its first
            ' vertex.
            pfd_Ec2 = New pfd_classePrincipale.PfdEc2(vp.Length + 1, 1, 1, 1, 3)
            pfd_Ec2.Utl_InserMaterElastCompress(-0.01, 300000, -2, "elastico_solocompressione")

            ' A single contour, index 0, with material pointer 0 and zero defima entries; all
            ' geometry is read from row 0 of zsez_ec2 and ysez_ec2.
            pfd_Ec2.nrocon_ec2 = 1
            pfd_Ec2.punmaa_ec2(0) = 0
            pfd_Ec2.defima_ec2(0, 1) = 0
            pfd_Ec2.defima_ec2(0, 2) = 0
            pfd_Ec2.defima_ec2(0, 3) = 0

            'definizione della sezione (inversa)
            pfd_Ec2.nrover_ec2(0) = vp.Length
            ' The polygon is stored in reverse traversal with vp(0) kept first. For vp.Length = 4
            ' the solver sees vp(0), vp(3), vp(2), vp(1), then vp(0) again, and every read of
            ' Utl_SigmaVertice_ below undoes this with index vp.Length - iv.
            pfd_Ec2.zsez_ec2(0, 0) = vp(0).x
            pfd_Ec2.ysez_ec2(0, 0) = vp(0).y
            For ivp = 1 To vp.Length - 1
                pfd_Ec2.zsez_ec2(0, ivp) = vp(vp.Length - ivp).x
                pfd_Ec2.ysez_ec2(0, ivp) = vp(vp.Length - ivp).y
            Next
            ' chiudo
            pfd_Ec2.zsez_ec2(0, vp.Length) = pfd_Ec2.zsez_ec2(0, 0)
            ' The closing point at index vp.Length repeats vertex 0, so a later read at index
            ' vp.Length - 0 also gives the stress of vp(0).
            pfd_Ec2.ysez_ec2(0, vp.Length) = pfd_Ec2.ysez_ec2(0, 0)

            'definizione della forza unitaria
            pfd_Ec2.npnt_ec2 = 1
            ' One load point, placed at the plinth's plan coordinates.
            pfd_Ec2.zsn_ec2 = PL1_x_plinto(ipm)
            pfd_Ec2.ysn_ec2 = PL1_y_plinto(ipm)

            imu = 0
            ' imu stays 0 for plinth types other than square and rectangular, so those plinths
            ' always go to the solve.
            Select Case PL1_tipo_plinto(ipm)
                Case tipo_plinto.quadrato
                    ' The pile count is found through the plinth's pointer into the square-type
                    ' table; the rectangular type uses its own table.
                    imu = PL10_quad_num_paliplinto(PL1_puntat_plinto(ipm))
                Case tipo_plinto.rettangolare
                    imu = PL10_rett_num_paliplinto(PL1_puntat_plinto(ipm))
            End Select
            If imu > 0 Then
                ' For these plinths no solve is done. Each combination and ise entry gets the
                ' fixed value 0.0001, written for vertex slots 0 up to vp.Length - 1.
                ReDim PL9_ver(ipm).con_pl_sig_magr_TC(vp.Length - 1)
                Dim iv As Integer
                For iv = 0 To vp.Length - 1
                    PL9_ver(ipm).con_pl_sig_magr_TC(iv) = New InfoSigmaVertice(PL2_cascar_num)
                    Dim ic As Integer
                    For ic = 0 To PL2_cascar_num - 1
                        PL9_ver(ipm).con_pl_sig_magr_TC(iv).NumeroSestetti(ic, PL2_cascar_numQuint(ic))
                        Dim ise As Integer
                        For ise = 0 To PL2_cascar_numQuint(ic) - 1
                            PL9_ver(ipm).con_pl_sig_magr_TC(iv).w_vi_ic(ic, ise) = 0.0001

                        Next

                    Next

                Next
            Else
                ' The same pfd instance is reused for every combination and sub-case of this
                ' plinth; only the actions and tolerances change between solves.
                CalcolaSigmaPunto_Magr_TC(ipm, pfd_Ec2, vp, msg)
            End If
        Next
    End Sub

#End Region
#Region "routines locali"

    ''' <summary>
    ''' Returns the vertex stresses, in vp order, of the case whose lowest vertex stress is the most
    ''' negative. icas and ises receive that case's indices, and def receives its strains at each vp
    ''' vertex, so def must hold at least vp.Length entries. pfd must already describe the section.
    ''' </summary>
    Function CalcolaSigmaPunto(ByVal ipm As Integer, ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal vp() As G2dPunto, ByVal msg As MideVan.IMsgEsecuzione, ByRef icas As Integer, ByRef ises As Integer, ByRef pl_stab As Boolean, ByRef def() As Double) As Double()
        Dim sn, zn, yn As Double
        Dim m1, m2 As Double
        Dim trov As Boolean
        Dim sm As Double
        Dim spos, sneg As Double
        Dim sig(vp.Length - 1) As Double
        ' pl_stab starts True and is cleared only when the solver reports an error.
        pl_stab = True
        For ic = 0 To PL2_cascar_num - 1

            '------ salta l'elaborazione se combinazione non adeguata
            If PL5_DM_ok Then
                ' DM with TA keeps only Tens_Amm, DM with SLU keeps only SLU, and DM with neither
                ' flag keeps all. EC keeps SLU and NTC keeps SLU and SLU_EQU. If no code flag is
                ' set, every combination is processed.
                If PL4_DM_TA_ok Then
                    If PL2_cascar_tipo(ic) <> tipo_cas.Tens_Amm Then Continue For
                Else
                    If PL4_DM_SLU_ok Then
                        If PL2_cascar_tipo(ic) <> tipo_cas.SLU Then Continue For
                    End If
                End If
            ElseIf PL5_EC_ok Then
                If PL2_cascar_tipo(ic) <> tipo_cas.SLU Then Continue For
            ElseIf PL5_NTC_ok Then
                If (PL2_cascar_tipo(ic) <> tipo_cas.SLU) And (PL2_cascar_tipo(ic) <> tipo_cas.SLU_EQU) Then Continue For
            End If

            For ise = 0 To PL2_cascar_numQuint(ic) - 1
                'mette sollecitazioni dimensionanti nella sezione
                SollTotali(ic, ise, ipm, 2, zn, yn, sn, m1, m2)
                ' trasforma in locale
                Dim vn As New G2dVettore(yn, sn)
                ' The horizontal pair is rotated into the plinth's local axes before it is
                ' applied.
                vn.Ruota(PL1_rotaz_plinto(ipm))
                'le inverte (forze esterne)
                pfd.solage_ec2(1) = -vn.u : pfd.solage_ec2(2) = vn.v : pfd.solage_ec2(3) = -zn
                pfd.tolsol_ec2(3) = 0.01

                ' calcola le proprietà
                Dim sl As Double = Math.Max(pfd.Utl_ymaxver_(-1) - pfd.Utl_yminver_(-1), pfd.Utl_zmaxver_(-1) - pfd.Utl_zminver_(-1))
                ' The two moment tolerances scale with the largest extent of the section: a 2 x 3
                ' section gives sl = 3 and tolerances of 0.03, while the axial tolerance stays
                ' 0.01.
                pfd.tolsol_ec2(1) = pfd.tolsol_ec2(3) * sl
                pfd.tolsol_ec2(2) = pfd.tolsol_ec2(3) * sl

                'calcola equilibrio e deformazioni
                pfd.Ec2_calcolodeformazioni(1)

                ' Set to True before each check so the flag reflects the current run when every
                ' case solves.
                PL9_ver(ipm).con_pl_stab = True

                If pfd.errore_ec2 <> 0 Then
                    Dim st As String
                    st = String.Format("{0}, caso {1}-{2}: plinto instabile [cod.={3}]", NomePuntoMaglia(ipm), ic + 1, ise + 1, pfd.errore_ec2)
                    msg.ErrAscoltatore.Errore(st, g_dp.TitoloProg, LivelloErrore.Avviso)

                    ' The failing combination and sub-case are recorded on the plinth.
                    PL9_ver(ipm).pm_instab_ic = ic
                    PL9_ver(ipm).pm_instab_is = ise
                    For iv = 0 To sig.Length - 1
                        sig(iv) = 0.0
                    Next
                    pl_stab = False
                    PL9_ver(ipm).con_pl_stab = False

                    ' Early return: later combinations are not solved, and icas, ises and def keep
                    ' whatever they held before the error.
                    Return sig
                End If


                ' The first processed case seeds the result. If combination 0 is filtered out or
                ' has no sub-cases, this branch never runs and sneg starts at its default 0, so
                ' the first later case with any vertex stress below zero is adopted.
                If ic = 0 And ise = 0 Then
                    icas = 0
                    ises = 0
                    ' Strains are read at vp coordinates directly, while stresses are read by
                    ' solver vertex index; index 0 is vp(0) in both orderings.
                    def(0) = pfd.Ec2_epsela_(0, vp(0).x, vp(0).y)
                    sig(0) = pfd.Utl_SigmaVertice_(0, 0)
                    spos = sig(0)
                    sneg = sig(0)

                    For iv = 1 To vp.Length - 1
                        def(iv) = pfd.Ec2_epsela_(0, vp(iv).x, vp(iv).y)
                        sig(iv) = pfd.Utl_SigmaVertice_(0, vp.Length - iv)
                        spos = Math.Max(sig(iv), spos)
                        sneg = Math.Min(sig(iv), sneg)
                    Next
                Else
                    ' A later case replaces the current one as soon as any of its vertex stresses
                    ' falls below the current minimum sneg. For iv = 0 the read uses solver index
                    ' vp.Length, the closing copy of vp(0).
                    trov = False
                    For iv = 0 To vp.Length - 1
                        sm = pfd.Utl_SigmaVertice_(0, vp.Length - iv)
                        If sm < sneg Then
                            trov = True
                            Exit For
                        End If
                    Next
                    ' For an adopted case, all stresses, strains and both extremes are recomputed
                    ' from the solver's current state.
                    If trov Then
                        icas = ic
                        ises = ise
                        def(0) = pfd.Ec2_epsela_(0, vp(0).x, vp(0).y)
                        sig(0) = pfd.Utl_SigmaVertice_(0, 0)
                        spos = sig(0)
                        sneg = sig(0)

                        For iv = 1 To vp.Length - 1
                            def(iv) = pfd.Ec2_epsela_(0, vp(iv).x, vp(iv).y)
                            sig(iv) = pfd.Utl_SigmaVertice_(0, vp.Length - iv)
                            spos = Math.Max(sig(iv), spos)
                            sneg = Math.Min(sig(iv), sneg)
                        Next
                    End If
                End If

            Next
        Next
        ' If no case passes the filter, sig is all zeros and icas, ises and def are left
        ' untouched.
        Return sig
    End Function
    ''' <summary>
    ''' Uses the same governing-case selection as CalcolaSigmaPunto but fills no strain array. It
    ''' passes SollTotali selector 3, records stability in con_pl_stab_magr, and under NTC keeps
    ''' only SLU.
    ''' </summary>
    Function CalcolaSigmaPunto_Magr(ByVal ipm As Integer, ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal vp() As G2dPunto, ByVal msg As MideVan.IMsgEsecuzione, ByRef icas As Integer, ByRef ises As Integer, ByRef pl_stab As Boolean) As Double()
        Dim sn, zn, yn As Double
        Dim m1, m2 As Double
        Dim trov As Boolean
        Dim sm As Double
        Dim spos, sneg As Double
        Dim sig(vp.Length - 1) As Double
        pl_stab = True
        For ic = 0 To PL2_cascar_num - 1

            '------ salta l'elaborazione se combinazione non adeguata
            If PL5_DM_ok Then
                If PL4_DM_TA_ok Then
                    If PL2_cascar_tipo(ic) <> tipo_cas.Tens_Amm Then Continue For
                Else
                    If PL4_DM_SLU_ok Then
                        If PL2_cascar_tipo(ic) <> tipo_cas.SLU Then Continue For
                    End If
                End If
            ElseIf PL5_EC_ok Then
                If PL2_cascar_tipo(ic) <> tipo_cas.SLU Then Continue For
            ElseIf PL5_NTC_ok Then
                If PL2_cascar_tipo(ic) <> tipo_cas.SLU Then Continue For
            End If

            For ise = 0 To PL2_cascar_numQuint(ic) - 1
                'mette sollecitazioni dimensionanti nella sezione
                SollTotali(ic, ise, ipm, 3, zn, yn, sn, m1, m2)
                ' trasforma in locale
                Dim vn As New G2dVettore(yn, sn)
                vn.Ruota(PL1_rotaz_plinto(ipm))
                'le inverte (forze esterne)
                pfd.solage_ec2(1) = -vn.u : pfd.solage_ec2(2) = vn.v : pfd.solage_ec2(3) = -zn
                pfd.tolsol_ec2(3) = 0.01

                ' calcola le proprietà
                Dim sl As Double = Math.Max(pfd.Utl_ymaxver_(-1) - pfd.Utl_yminver_(-1), pfd.Utl_zmaxver_(-1) - pfd.Utl_zminver_(-1))
                pfd.tolsol_ec2(1) = pfd.tolsol_ec2(3) * sl
                pfd.tolsol_ec2(2) = pfd.tolsol_ec2(3) * sl


                'calcola equilibrio e deformazioni
                Try
                    ' An exception from the solver shows a message box and becomes error code 3,
                    ' so it takes the same path as a reported instability.
                    pfd.Ec2_calcolodeformazioni(1)
                Catch ex As Exception
                    MessageBox.Show("Errore generico "".pfd""", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    pfd.errore_ec2 = 3

                End Try

                PL9_ver(ipm).con_pl_stab_magr = True
                If pfd.errore_ec2 <> 0 Then
                    Dim st As String
                    st = String.Format("{0}, caso {1}-{2}: plinto instabile [cod.={3}]", NomePuntoMaglia(ipm), ic + 1, ise + 1, pfd.errore_ec2)
                    msg.ErrAscoltatore.Errore(st, g_dp.TitoloProg, LivelloErrore.Avviso)
                    PL9_ver(ipm).pm_instab_ic = ic
                    PL9_ver(ipm).pm_instab_is = ise
                    For iv = 0 To sig.Length - 1
                        sig(iv) = 0.0
                    Next
                    pl_stab = False
                    PL9_ver(ipm).con_pl_stab_magr = False

                    Return sig
                End If

                If ic = 0 And ise = 0 Then
                    icas = 0
                    ises = 0

                    sig(0) = pfd.Utl_SigmaVertice_(0, 0)
                    spos = sig(0)
                    sneg = sig(0)

                    For iv = 1 To vp.Length - 1

                        sig(iv) = pfd.Utl_SigmaVertice_(0, vp.Length - iv)
                        spos = Math.Max(sig(iv), spos)
                        sneg = Math.Min(sig(iv), sneg)
                    Next
                Else
                    trov = False
                    For iv = 0 To vp.Length - 1
                        ' Here the comparison stress comes from the material law applied to the
                        ' strain at each vp vertex, in vp order, rather than from the solver's
                        ' vertex table.
                        sm = pfd.Utl_SigmaMateriale_(pfd.Ec2_epsela_(0, vp(iv).x, vp(iv).y), 0)
                        If sm < sneg Then
                            trov = True
                            Exit For
                        End If
                    Next
                    If trov Then
                        icas = ic
                        ises = ise

                        sig(0) = pfd.Utl_SigmaVertice_(0, 0)
                        spos = sig(0)
                        sneg = sig(0)

                        For iv = 1 To vp.Length - 1
                            sig(iv) = pfd.Utl_SigmaVertice_(0, vp.Length - iv)
                            spos = Math.Max(sig(iv), spos)
                            sneg = Math.Min(sig(iv), sneg)
                        Next
                    End If
                End If

            Next
        Next
        Return sig
    End Function
    ''' <summary>
    ''' Same flow as CalcolaSigmaPunto_Magr, but with a different set of combination types and with
    ''' stability recorded in con_pl_stab_magr_geo.
    ''' </summary>
    Function CalcolaSigmaPunto_Magr_geo(ByVal ipm As Integer, ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal vp() As G2dPunto, ByVal msg As MideVan.IMsgEsecuzione, ByRef icas As Integer, ByRef ises As Integer, ByRef pl_stab As Boolean) As Double()
        Dim sn, zn, yn As Double
        Dim m1, m2 As Double
        Dim trov As Boolean
        Dim sm As Double
        Dim spos, sneg As Double
        Dim sig(vp.Length - 1) As Double
        pl_stab = True
        For ic = 0 To PL2_cascar_num - 1

            '------ salta l'elaborazione se combinazione non adeguata
            If PL5_DM_ok Then
                ' DM with TA keeps Tens_Amm and DM with SLU keeps Rara. EC keeps SLU_GEO and both
                ' SLU_TU_Geo types, and NTC keeps only SLU_GEO.
                If PL4_DM_TA_ok Then
                    If PL2_cascar_tipo(ic) <> tipo_cas.Tens_Amm Then Continue For
                Else
                    If PL4_DM_SLU_ok Then
                        If PL2_cascar_tipo(ic) <> tipo_cas.Rara Then Continue For
                    End If
                End If
            ElseIf PL5_EC_ok Then
                If PL2_cascar_tipo(ic) <> tipo_cas.SLU_GEO And
                    PL2_cascar_tipo(ic) <> tipo_cas.SLU_TU_GeoA1 And
                       PL2_cascar_tipo(ic) <> tipo_cas.SLU_TU_GeoA2 Then Continue For
            ElseIf PL5_NTC_ok Then
                If PL2_cascar_tipo(ic) <> tipo_cas.SLU_GEO Then Continue For
            End If

            For ise = 0 To PL2_cascar_numQuint(ic) - 1
                'mette sollecitazioni dimensionanti nella sezione
                SollTotali(ic, ise, ipm, 3, zn, yn, sn, m1, m2)
                ' trasforma in locale
                Dim vn As New G2dVettore(yn, sn)
                vn.Ruota(PL1_rotaz_plinto(ipm))
                'le inverte (forze esterne)
                pfd.solage_ec2(1) = -vn.u : pfd.solage_ec2(2) = vn.v : pfd.solage_ec2(3) = -zn
                pfd.tolsol_ec2(3) = 0.01

                ' calcola le proprietà
                Dim sl As Double = Math.Max(pfd.Utl_ymaxver_(-1) - pfd.Utl_yminver_(-1), pfd.Utl_zmaxver_(-1) - pfd.Utl_zminver_(-1))
                pfd.tolsol_ec2(1) = pfd.tolsol_ec2(3) * sl
                pfd.tolsol_ec2(2) = pfd.tolsol_ec2(3) * sl


                'calcola equilibrio e deformazioni
                Try
                    pfd.Ec2_calcolodeformazioni(1)
                Catch ex As Exception
                    MessageBox.Show("Errore generico "".pfd""", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    pfd.errore_ec2 = 3

                End Try

                PL9_ver(ipm).con_pl_stab_magr_geo = True
                If pfd.errore_ec2 <> 0 Then
                    Dim st As String
                    st = String.Format("{0}, caso {1}-{2}: plinto instabile [cod.={3}]", NomePuntoMaglia(ipm), ic + 1, ise + 1, pfd.errore_ec2)
                    msg.ErrAscoltatore.Errore(st, g_dp.TitoloProg, LivelloErrore.Avviso)
                    PL9_ver(ipm).pm_instab_ic = ic
                    PL9_ver(ipm).pm_instab_is = ise
                    For iv = 0 To sig.Length - 1
                        sig(iv) = 0.0
                    Next
                    pl_stab = False
                    PL9_ver(ipm).con_pl_stab_magr_geo = False

                    Return sig
                End If

                If ic = 0 And ise = 0 Then
                    icas = 0
                    ises = 0

                    sig(0) = pfd.Utl_SigmaVertice_(0, 0)
                    spos = sig(0)
                    sneg = sig(0)

                    For iv = 1 To vp.Length - 1

                        sig(iv) = pfd.Utl_SigmaVertice_(0, vp.Length - iv)
                        spos = Math.Max(sig(iv), spos)
                        sneg = Math.Min(sig(iv), sneg)
                    Next
                Else
                    trov = False
                    For iv = 0 To vp.Length - 1
                        ' The check uses the material-law stress at each vp vertex; the adopted
                        ' case is then read from the solver's reversed vertex table.
                        sm = pfd.Utl_SigmaMateriale_(pfd.Ec2_epsela_(0, vp(iv).x, vp(iv).y), 0)
                        If sm < sneg Then
                            trov = True
                            Exit For
                        End If
                    Next
                    If trov Then
                        icas = ic
                        ises = ise

                        sig(0) = pfd.Utl_SigmaVertice_(0, 0)
                        spos = sig(0)
                        sneg = sig(0)

                        For iv = 1 To vp.Length - 1
                            sig(iv) = pfd.Utl_SigmaVertice_(0, vp.Length - iv)
                            spos = Math.Max(sig(iv), spos)
                            sneg = Math.Min(sig(iv), sneg)
                        Next
                    End If
                End If

            Next
        Next
        Return sig
    End Function
#End Region
    ''' <summary>
    ''' Stores every vertex stress for every combination and sub-case, with no combination filtering
    ''' and no governing-case choice, and sets no stability flag. The per-vertex storage is rebuilt
    ''' on each call.
    ''' </summary>
    Sub CalcolaSigmaPunto_Magr_TC(ByVal ipm As Integer, ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal vp() As G2dPunto, ByVal msg As MideVan.IMsgEsecuzione)
        ReDim PL9_ver(ipm).con_pl_sig_magr_TC(vp.Length - 1)
        For iv = 0 To PL9_ver(ipm).con_pl_sig_magr_TC.Length - 1
            PL9_ver(ipm).con_pl_sig_magr_TC(iv) = New InfoSigmaVertice(PL2_cascar_num)
        Next
        Dim sn, zn, yn As Double
        Dim m1, m2 As Double
        Dim emin As Double
        Dim emax As Double
        For ic = 0 To PL2_cascar_num - 1

            ' Each vertex's InfoSigmaVertice is sized for this combination's sub-case count before
            ' any w_vi_ic(ic, ise) write.
            For iv = 0 To PL9_ver(ipm).con_pl_sig_magr_TC.Length - 1
                PL9_ver(ipm).con_pl_sig_magr_TC(iv).NumeroSestetti(ic, PL2_cascar_numQuint(ic))
            Next

            For ise = 0 To PL2_cascar_numQuint(ic) - 1
                ' The local names differ from the other routines, but the positions are used the
                ' same way: the fifth output becomes the axial action and the sixth and seventh
                ' form the horizontal pair.
                SollTotali(ic, ise, ipm, 3, sn, zn, yn, m1, m2)
                ' trasforma in locale
                Dim vn As New G2dVettore(zn, yn)
                vn.Ruota(PL1_rotaz_plinto(ipm))
                'le inverte (forze esterne)
                pfd.solage_ec2(1) = -vn.u : pfd.solage_ec2(2) = vn.v : pfd.solage_ec2(3) = -sn
                pfd.tolsol_ec2(3) = 0.01

                ' calcola le proprietà
                Dim sl As Double = Math.Max(pfd.Utl_ymaxver_(-1) - pfd.Utl_yminver_(-1), pfd.Utl_zmaxver_(-1) - pfd.Utl_zminver_(-1))
                pfd.tolsol_ec2(1) = pfd.tolsol_ec2(3) * sl
                pfd.tolsol_ec2(2) = pfd.tolsol_ec2(3) * sl

                'calcola equilibrio e deformazioni
                Try
                    pfd.Ec2_calcolodeformazioni(1)
                Catch ex As Exception
                    MessageBox.Show("Errore generico "".pfd""", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    pfd.errore_ec2 = 3

                End Try

                ' A fresh zero array per sub-case, so a failed solve stores zeros for that
                ' sub-case and processing continues with the next one.
                Dim sig(vp.Length - 1) As Double
                If pfd.errore_ec2 <> 0 Then
                    Dim st As String
                    st = String.Format("{0}, caso {1}-{2}: plinto instabile [cod.={3}]", NomePuntoMaglia(ipm), ic + 1, ise + 1, pfd.errore_ec2)
                    msg.ErrAscoltatore.Errore(st, g_dp.TitoloProg, LivelloErrore.Avviso)
                Else
                ' The same reversed-index mapping as in the builder, so sig(iv) is the stress at
                ' vp(iv).
                sig(0) = pfd.Utl_SigmaVertice_(0, 0)
                emax = sig(0)
                emin = sig(0)

                For iv = 1 To vp.Length - 1
                    sig(iv) = pfd.Utl_SigmaVertice_(0, vp.Length - iv)
                    emax = Math.Max(sig(iv), emax)
                    emin = Math.Min(sig(iv), emin)
                Next
                End If


                ' This runs whether or not the solve failed, so every (ic, ise) slot of every
                ' vertex receives a value.
                For iv = 0 To vp.Length - 1
                    PL9_ver(ipm).con_pl_sig_magr_TC(iv).w_vi_ic(ic, ise) = sig(iv)
                Next
            Next
        Next
    End Sub


End Module

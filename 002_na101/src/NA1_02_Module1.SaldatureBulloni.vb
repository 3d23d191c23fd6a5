' Checks a welded and bolted connection for each load combination stored in NA1_32_sol(0). Weld
' stresses are computed at four corner nodes, turned into ideal stresses and compared with
' allowable values through NA1_50_fs_. Bolt demands are compared with shear, tension, bearing and
' punching resistances. Results are kept in module-level NA1_34_ arrays, so
' NA1_50_ver_saldature_nucleo, NA1_50_ver_bul_Rd and NA1_50_ver_bul_Fved must run before the
' safety-factor, control and maximum-search routines read them. The last routines edit the
' combination table: assigning, swapping, copying and deleting entries, and indexing their
' extremes.
Imports System.Math
Imports na101.VarBan.VarieBanali
Imports na101.v2d.op_vett_piani_cond
Imports na101.frm.formatta

Partial Module NA1_02_Module1

    ' ROUTINE CHE VERIFICANO LE SALDATURE INTORNO ALL'ARCARECCIO

    ' sollecitazioni sulle saldature

    Public Sub NA1_50_ver_saldature_nucleo(ByVal punsal As Integer, ByVal lunghezzasaldatura As Double)
        ' verifica delle saldature sul lato dell'arcareccio

        ' coord_parz - coordinate punti delle sezioni parziali 
        Dim coord_parz_Y(3) As Double, coord_parz_Z(3) As Double
        Dim approfondim1 As Double, approfondim2 As Double
        ' 2 direzione - componente perpendicolare al piano della saldatura
        ' 3 direzione - componente tangente al piano della saldatura
        Dim sald_forze(2) As Double, sald_momen(2) As Double

        Dim gola_ribaltata_n, gola_ribaltata_t As Double
        Dim deltaflex, deltataglio As Double
        Dim Js_appgola, Jf_appgola As Double, pol_appgola As Double, tau_deltataglio As Double
        Dim dist_gola1, dist_gola2 As Double
        Dim cont_sol2 As Integer, cont_nod As Integer
        Dim a, b, uml_e As Double


        ' Throat thickness is the leg NA1_31_sald_lato1 divided by √2 and scaled by UML. b is the
        ' area of one weld line and uml_e is the total of four lines, which share axial and shear
        ' forces equally. Example: leg 8 gives a ≈ 5.657·UML.
        a = NA1_31_sald_lato1 / Sqrt(2) * UML
        b = a * lunghezzasaldatura
        uml_e = 4 * b


        ' dist_gola1 places the first pair of weld lines from the middle of NA1_32_arc.b, moved in
        ' by NA1_31_faz_rientr and out by half a throat. dist_gola2 is a second pair, a further
        ' throat plus NA1_31_faz_spe inward, so the four lines form two symmetric pairs.
        dist_gola1 = NA1_32_arc.b * UML / 2 - NA1_31_faz_rientr * UML + a / 2
        dist_gola2 = dist_gola1 - a - NA1_31_faz_spe * UML
        ' Nodes are the corners at the outer edge of the dist_gola1 lines, numbered 0 (−Y,+Z), 1
        ' (+Y,+Z), 2 (+Y,−Z), 3 (−Y,−Z). The sign corrections and the side test further down
        ' depend on this order.
        coord_parz_Y(0) = -dist_gola1 - a / 2
        coord_parz_Y(3) = coord_parz_Y(0)
        coord_parz_Y(1) = -coord_parz_Y(0)
        coord_parz_Y(2) = coord_parz_Y(1)

        coord_parz_Z(0) = lunghezzasaldatura / 2
        coord_parz_Z(1) = coord_parz_Z(0)
        coord_parz_Z(2) = -coord_parz_Z(0)
        coord_parz_Z(3) = coord_parz_Z(2)

        ' By symmetry every corner lies at this same distance from the centroid, so one radius
        ' serves all four nodes in the torsion term.
        pol_appgola = Sqrt(coord_parz_Y(0) ^ 2 + coord_parz_Z(0) ^ 2)
        ' approfondim1 is the second moment of the four lines about the mid-length axis
        ' (4·a·L³/12) and is paired with the Z coordinate. approfondim2 is one line's own a³ term
        ' across its throat.
        approfondim1 = 4 * a * lunghezzasaldatura ^ 3 / 12
        approfondim2 = lunghezzasaldatura * a ^ 3 / 12
        ' Jf applies the parallel-axis rule: each line's own term plus b·d², for two lines at
        ' dist_gola1 and two at dist_gola2. The polar value Js is the sum of both bending terms.
        Jf_appgola = 2 * (approfondim2 + b * dist_gola1 ^ 2) + 2 * (approfondim2 + b * dist_gola2 ^ 2)
        Js_appgola = approfondim1 + Jf_appgola


        ' Each combination is resolved into the weld frame, then stresses are written for all four
        ' nodes of weld punsal. The NA1_34_ver_sal_ arrays must hold Numero combinations and four
        ' nodes.
        For cont_sol2 = 0 To NA1_32_sol(0).Numero - 1
            ' sald_forze and sald_momen are overwritten in place on every pass by this call.
            NA1_50_sol_sistema_saldature_lato_arcareccio(cont_sol2, sald_forze, sald_momen)
            ' Torsional stress at a corner is moment times radius over the polar value. The Z/r
            ' share corrects t_orto and the Y/r share corrects tau_par. Example: Y=60, Z=80, r=100
            ' and tau=10 give deltataglio 8 and deltaflex 6.
            tau_deltataglio = sald_momen(0) * pol_appgola / Js_appgola
            deltataglio = tau_deltataglio * Abs(coord_parz_Z(0) / pol_appgola)
            deltaflex = tau_deltataglio * Abs(coord_parz_Y(0) / pol_appgola)
            ' ciclo sui quattro nodi
            For cont_nod = 0 To 3
                ' Normal stress is the axial share minus the two bending terms, each being a
                ' moment over its second moment times the node coordinate. Nodes on opposite sides
                ' therefore get opposite bending signs.
                NA1_34_ver_sal_n_orto(punsal, cont_sol2, cont_nod) = sald_forze(0) / uml_e - sald_momen(2) * coord_parz_Z(cont_nod) / approfondim1 - sald_momen(1) * coord_parz_Y(cont_nod) / Jf_appgola
                ' Both shear components start as a uniform share over the four lines, before the
                ' torsional correction below.
                NA1_34_ver_sal_t_orto(punsal, cont_sol2, cont_nod) = sald_forze(2) / uml_e
                NA1_34_ver_sal_tau_par(punsal, cont_sol2, cont_nod) = sald_forze(1) / uml_e
            Next

            ' Torsion turns the same way around the centroid, so this correction changes sign with
            ' Z: minus on the +Z nodes 0 and 1, plus on the −Z nodes 2 and 3.
            NA1_34_ver_sal_t_orto(punsal, cont_sol2, 0) = NA1_34_ver_sal_t_orto(punsal, cont_sol2, 0) - deltataglio
            NA1_34_ver_sal_t_orto(punsal, cont_sol2, 1) = NA1_34_ver_sal_t_orto(punsal, cont_sol2, 1) - deltataglio
            NA1_34_ver_sal_t_orto(punsal, cont_sol2, 2) = NA1_34_ver_sal_t_orto(punsal, cont_sol2, 2) + deltataglio
            NA1_34_ver_sal_t_orto(punsal, cont_sol2, 3) = NA1_34_ver_sal_t_orto(punsal, cont_sol2, 3) + deltataglio

            ' The parallel correction changes sign with Y: minus on the −Y nodes 0 and 3, plus on
            ' nodes 1 and 2.
            NA1_34_ver_sal_tau_par(punsal, cont_sol2, 0) = NA1_34_ver_sal_tau_par(punsal, cont_sol2, 0) - deltaflex
            NA1_34_ver_sal_tau_par(punsal, cont_sol2, 1) = NA1_34_ver_sal_tau_par(punsal, cont_sol2, 1) + deltaflex
            NA1_34_ver_sal_tau_par(punsal, cont_sol2, 2) = NA1_34_ver_sal_tau_par(punsal, cont_sol2, 2) + deltaflex
            NA1_34_ver_sal_tau_par(punsal, cont_sol2, 3) = NA1_34_ver_sal_tau_par(punsal, cont_sol2, 3) - deltaflex

            For cont_nod = 0 To 3
                ' Normal and transverse stresses are combined at 45° as (n+t)/√2 and (n−t)/√2.
                ' Example: n=100 and t=20 give 84.85 and 56.57.
                gola_ribaltata_n = (NA1_34_ver_sal_n_orto(punsal, cont_sol2, cont_nod) + NA1_34_ver_sal_t_orto(punsal, cont_sol2, cont_nod)) / Sqrt(2)
                gola_ribaltata_t = (NA1_34_ver_sal_n_orto(punsal, cont_sol2, cont_nod) - NA1_34_ver_sal_t_orto(punsal, cont_sol2, cont_nod)) / Sqrt(2)
                ' The −Y nodes 0 and 3 assign the two rotated values to tau_orto and sigma_orto
                ' the opposite way from the +Y nodes 1 and 2.
                If cont_nod = 0 Or cont_nod = 3 Then
                    NA1_34_ver_sal_tau_orto(punsal, cont_sol2, cont_nod) = gola_ribaltata_n
                    NA1_34_ver_sal_sigma_orto(punsal, cont_sol2, cont_nod) = gola_ribaltata_t
                Else
                    NA1_34_ver_sal_tau_orto(punsal, cont_sol2, cont_nod) = gola_ribaltata_t
                    NA1_34_ver_sal_sigma_orto(punsal, cont_sol2, cont_nod) = gola_ribaltata_n
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Returns "SI" when the effective-throat factor at weld punsal, combination punses and node
    ''' punnod reaches 1, otherwise "NO". A failure also raises flag 5 and appends " 5". The
    ''' 0.9999999 threshold lets a factor equal to 1 within rounding pass.
    ''' </summary>
    Public Function NA1_50_ver_sal_controllo_gola_effettiva_(ByVal spessore As Double, ByVal punsal As Integer, ByVal punses As Integer, ByVal punnod As Integer, Optional ByRef messaggio As String = "") As String

        ' RITORNO DELLA FUNZIONE: 
        ' "SI"   "NO"
        NA1_50_ver_sal_controllo_gola_effettiva_ = "SI"
        ' messaggio is cleared on each call, so it lists only the codes found by this check.
        messaggio = ""

        If NA1_50_ver_sal_fs_eff_(spessore, punsal, punses, punnod) < 0.9999999 Then
            NA1_34_ver_msg_attivo(5) = 1
            messaggio = messaggio & " 5"
            NA1_50_ver_sal_controllo_gola_effettiva_ = "NO"
        End If

    End Function

    ''' <summary>
    ''' Runs both rotated-throat criteria independently. Both flags 6 and 7 can be set in one call,
    ''' making messaggio " 6 7", and either failure returns "NO".
    ''' </summary>
    Public Function NA1_50_ver_sal_controllo_gola_ribaltata_(ByVal spessore As Double, ByVal punsal As Integer, ByVal punsol As Integer, ByVal punnod As Integer, Optional ByRef messaggio As String = "") As String

        ' RITORNO DELLA FUNZIONE: 
        ' "SI"   "NO"
        NA1_50_ver_sal_controllo_gola_ribaltata_ = "SI"
        messaggio = ""

        If NA1_50_ver_sal_fs_rib1_(spessore, punsal, punsol, punnod) < 0.9999999 Then
            NA1_34_ver_msg_attivo(6) = 1
            messaggio = messaggio & " 6"
            NA1_50_ver_sal_controllo_gola_ribaltata_ = "NO"
        End If
        If NA1_50_ver_sal_fs_rib2_(spessore, punsal, punsol, punnod) < 0.9999999 Then
            NA1_34_ver_msg_attivo(7) = 1
            messaggio = messaggio & " 7"
            NA1_50_ver_sal_controllo_gola_ribaltata_ = "NO"
        End If

    End Function


    Public Function NA1_50_ver_sal_fs_eff_(ByVal spessore As Double, ByVal punsal As Integer, ByVal punses As Integer, ByVal punnod As Integer) As Double

        ' The factor is taken from the allowable effective-throat stress for thickness spessore
        ' and the ideal stress at this node.
        NA1_50_ver_sal_fs_eff_ = NA1_50_fs_(MA4_acc_sal_res_gol_eff_(spessore, -1, 0), NA1_50_ver_sal_tens_id_gola_effettiva_(punsal, punses, punnod))

    End Function


    Public Function NA1_50_ver_sal_fs_rib1_(ByVal spessore As Double, ByVal punsal As Integer, ByVal punses As Integer, ByVal punnod As Integer) As Double

        ' Same as the effective-throat factor, but uses the first rotated-throat allowable and the
        ' vector-length measure.
        NA1_50_ver_sal_fs_rib1_ = NA1_50_fs_(MA4_acc_sal_res_gol_rib_1_(spessore, -1, 0), NA1_50_ver_sal_tens_id_gola_ribaltata1_(punsal, punses, punnod))

    End Function

    Public Function NA1_50_ver_sal_fs_rib2_(ByVal spessore As Double, ByVal punsal As Integer, ByVal punses As Integer, ByVal punnod As Integer) As Double

        ' Uses the second rotated-throat allowable and the sum-of-absolute-values measure.
        NA1_50_ver_sal_fs_rib2_ = NA1_50_fs_(MA4_acc_sal_res_gol_rib_2_(spessore, -1, 0), NA1_50_ver_sal_tens_id_gola_ribaltata2_(punsal, punses, punnod))

    End Function


    Public Function NA1_50_ver_sal_fs_ribmin_(ByVal spessore As Double, ByVal punsal As Integer, ByVal punses As Integer, ByVal punnod As Integer) As Double

        ' The governing rotated-throat factor is the lower of the two criteria.
        NA1_50_ver_sal_fs_ribmin_ = Math.Min(NA1_50_ver_sal_fs_rib1_(spessore, punsal, punses, punnod), NA1_50_ver_sal_fs_rib2_(spessore, punsal, punses, punnod))

    End Function


    Public Function NA1_50_ver_sal_tens_id_gola_effettiva_(ByVal punsal As Integer, ByVal punses As Integer, ByVal punnod As Integer) As Double

        ' √(σ⊥² + 3(τ⊥² + τ∥²)). Example: σ=100, τ⊥=30, τ∥=40 give √(10000+7500) ≈ 132.3.
        NA1_50_ver_sal_tens_id_gola_effettiva_ = Sqrt(NA1_34_ver_sal_sigma_orto(punsal, punses, punnod) ^ 2 + 3 * (NA1_34_ver_sal_tau_orto(punsal, punses, punnod) ^ 2 + NA1_34_ver_sal_tau_par(punsal, punses, punnod) ^ 2))

    End Function

    Public Function NA1_50_ver_sal_tens_id_gola_ribaltata1_(ByVal punsal As Integer, ByVal punses As Integer, ByVal punnod As Integer) As Double

        ' Vector length of n_orto, t_orto and tau_par. For example 30, 40, 0 gives 50.
        NA1_50_ver_sal_tens_id_gola_ribaltata1_ = Sqrt(NA1_34_ver_sal_n_orto(punsal, punses, punnod) ^ 2 + NA1_34_ver_sal_t_orto(punsal, punses, punnod) ^ 2 + NA1_34_ver_sal_tau_par(punsal, punses, punnod) ^ 2)

    End Function

    Public Function NA1_50_ver_sal_tens_id_gola_ribaltata2_(ByVal punsal As Integer, ByVal punses As Integer, ByVal punnod As Integer) As Double

        ' Sum of the absolute normal and transverse components. For example −30 and 40 give 70.
        NA1_50_ver_sal_tens_id_gola_ribaltata2_ = Math.Abs(NA1_34_ver_sal_n_orto(punsal, punses, punnod)) + Math.Abs(NA1_34_ver_sal_t_orto(punsal, punses, punnod))

    End Function


    ''' <summary>
    ''' Scans every combination and the four nodes of weld arcareccio for the largest second
    ''' rotated-throat measure and returns its position. Starting at −1 lets the first non-negative
    ''' value be taken, and strict comparison keeps the earliest on ties. With no combinations,
    ''' punsol and punnod stay as passed.
    ''' </summary>
    Public Sub NA1_50_ver_sal_tens_id_gola_ribal2_max(ByVal arcareccio As Integer, ByRef punsol As Integer, ByRef punnod As Integer)

        Dim contSol, contnod As Integer
        Dim valore_minimo As Double

        valore_minimo = -1

        For contSol = 0 To NA1_32_sol(0).Numero - 1
            For contnod = 0 To 3

                If valore_minimo < NA1_50_ver_sal_tens_id_gola_ribaltata2_(arcareccio, contSol, contnod) Then
                    valore_minimo = NA1_50_ver_sal_tens_id_gola_ribaltata2_(arcareccio, contSol, contnod)
                    punsol = contSol
                    punnod = contnod
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Same scan, for the first rotated-throat measure.
    ''' </summary>
    Public Sub NA1_50_ver_sal_tens_id_gola_ribal1_max(ByVal arcareccio As Integer, ByRef punsol As Integer, ByRef punnod As Integer)

        Dim contSol, contnod As Integer
        Dim valore_minimo As Double

        valore_minimo = -1

        For contSol = 0 To NA1_32_sol(0).Numero - 1
            For contnod = 0 To 3

                If valore_minimo < NA1_50_ver_sal_tens_id_gola_ribaltata1_(arcareccio, contSol, contnod) Then
                    valore_minimo = NA1_50_ver_sal_tens_id_gola_ribaltata1_(arcareccio, contSol, contnod)
                    punsol = contSol
                    punnod = contnod
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Same scan, for the effective-throat ideal stress.
    ''' </summary>
    Public Sub NA1_50_ver_sal_tens_id_gola_effet_max(ByVal arcareccio As Integer, ByRef punsol As Integer, ByRef punnod As Integer)

        Dim contSol, contnod As Integer
        Dim valore_minimo As Double

        valore_minimo = -1

        For contSol = 0 To NA1_32_sol(0).Numero - 1
            For contnod = 0 To 3

                If valore_minimo < NA1_50_ver_sal_tens_id_gola_effettiva_(arcareccio, contSol, contnod) Then
                    valore_minimo = NA1_50_ver_sal_tens_id_gola_effettiva_(arcareccio, contSol, contnod)
                    punsol = contSol
                    punnod = contnod
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Same scan on the absolute value of tau_par, so a large negative stress governs as much as a
    ''' positive one.
    ''' </summary>
    Public Sub NA1_50_ver_sal_tau_par_max(ByVal arcareccio As Integer, ByRef punsol As Integer, ByRef punnod As Integer)

        Dim contSol, contnod As Integer
        Dim valore_minimo As Double

        valore_minimo = -1

        For contSol = 0 To NA1_32_sol(0).Numero - 1
            For contnod = 0 To 3

                If valore_minimo < Math.Abs(NA1_34_ver_sal_tau_par(arcareccio, contSol, contnod)) Then
                    valore_minimo = Math.Abs(NA1_34_ver_sal_tau_par(arcareccio, contSol, contnod))
                    punsol = contSol
                    punnod = contnod
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Same absolute-value scan, for tau_orto.
    ''' </summary>
    Public Sub NA1_50_ver_sal_tau_orto_max(ByVal arcareccio As Integer, ByRef punsol As Integer, ByRef punnod As Integer)

        Dim contSol, contnod As Integer
        Dim valore_minimo As Double

        valore_minimo = -1

        For contSol = 0 To NA1_32_sol(0).Numero - 1
            For contnod = 0 To 3

                If valore_minimo < Math.Abs(NA1_34_ver_sal_tau_orto(arcareccio, contSol, contnod)) Then
                    valore_minimo = Math.Abs(NA1_34_ver_sal_tau_orto(arcareccio, contSol, contnod))
                    punsol = contSol
                    punnod = contnod
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same absolute-value scan, for sigma_orto.
    ''' </summary>
    Public Sub NA1_50_ver_sal_sigma_orto_max(ByVal arcareccio As Integer, ByRef punsol As Integer, ByRef punnod As Integer)

        Dim contSol, contnod As Integer
        Dim valore_minimo As Double

        valore_minimo = -1

        For contSol = 0 To NA1_32_sol(0).Numero - 1
            For contnod = 0 To 3

                If valore_minimo < Math.Abs(NA1_34_ver_sal_sigma_orto(arcareccio, contSol, contnod)) Then
                    valore_minimo = Math.Abs(NA1_34_ver_sal_sigma_orto(arcareccio, contSol, contnod))
                    punsol = contSol
                    punnod = contnod
                End If
            Next
        Next

    End Sub


    ' ROUTINE CHE VERIFICANO I BULLONI SUL LATO DEL PILASTRO

    ' sollecitazioni sui bulloni


    Public Sub NA1_50_ver_bul_Rd(ByRef ritorno As Integer)

        ' caratteristiche resistenti dei bulloni


        ' FvRd - resistenza al taglio (convenzionale) del bullone
        ' FtRd - resistenza a trazione (convenzionale) del bullone
        ' FbRd - resistenza di progetto a rifollameento della lamiera di attacco
        ' BpRd - resistenza al punzonamento della piastra o della rondella


        ' ritorno
        ' 1 ok
        ' 0 errore nei dati

        Dim coeff_FvRd As Double
        Dim coeff_alp As Double, coeff_k1 As Double
        Dim contBul As Integer, e As Double
        Dim dist_verso_bord As Double


        ritorno = 1


        ' 6.10.2.6 resistenza a taglio 
        ' coeff_taglio_filetto = 0.6 oppure 0.5 -> coinvolto nel parametro areale ares
        ' coeff_FvRd = 0.4 viti ad alta resistenza
        ' coeff_FvRd = 0.5 altre viti
        ' per le viti M39 ed M42 è possibile usare coeff_FvRd = 0.6

        coeff_FvRd = MA4_viti_coefficiente_per_FvRd_(-1, 0)

        ' Shear resistance per bolt is the coefficient times bolt tensile strength times resisting
        ' area, divided by the partial factor from MA4_gammaM2_.
        NA1_34_ver_bul_FvRd = coeff_FvRd * MA4_viti_ftb_(-1, 0) * NA1_32_bul_dati.Ares_(-1) / MA4_gammaM2_()


        ' 6.5.5 resistenza a rifollamento

        For contBul = 0 To 1

            ' Bearing and punching are evaluated for two elements. Index 0 uses thickness
            ' NA1_31_pia_spe with edge distance e2. Index 1 uses NA1_32_trv.e with e2 plus half of
            ' (NA1_32_trv.b − NA1_31_pia_alt). Despite its name, contBul indexes these elements,
            ' not bolts.
            If contBul = 0 Then
                ' nella direzione di taglio
                e = NA1_31_pia_spe
                'dist_verso_bordo
                dist_verso_bord = NA1_31_bul_e2
            Else
                ' nella direzione ortogonale a quella di taglio
                e = NA1_32_trv.e
                ' Example: e2=30, trv.b=200 and pia_alt=160 give 30+20=50.
                dist_verso_bord = NA1_31_bul_e2 + (NA1_32_trv.b - NA1_31_pia_alt) / 2
            End If

            ' alpha is the edge distance over three hole diameters, then capped by fub/fu and by
            ' 1. coeff_k1 first holds that ratio and is then reused for the edge factor. Example:
            ' 30 and hole 18 give 0.556.
            coeff_alp = dist_verso_bord / 3 / NA1_50_bul_foro_(-1)

            ' coefficiente fub/fut

            coeff_k1 = MA4_viti_ftb_(-1, 0) / MA4_acc_ftk_eff_(e, -1, 0)

            ' alpha deve essere minore o uguale a 1
            coeff_alp = minimo_(coeff_alp, coeff_k1, 1)

            ' Edge factor is 2.8·dist/d0 − 1.7, capped at 2.5. With 30 and 18 it is 2.97, so 2.5
            ' applies.
            coeff_k1 = 2.8 * dist_verso_bord / NA1_50_bul_foro_(-1) - 1.7
            coeff_k1 = Min(coeff_k1, 2.5)

            ' FbRd = alpha·k1·fu·d·t/γM2, with diameter and thickness scaled by UML. fu is read
            ' for the thickness of the element being checked, as it is for the punching value that
            ' follows.
            NA1_34_ver_bul_FbRd(contBul) = coeff_alp * coeff_k1 * MA4_acc_ftk_eff_(e, -1, 0) * (NA1_32_bul_dati.dianom_(-1) * UML) * (e * UML) / MA4_gammaM2_()


            ' punzonamento
            ' valore da NTC 4.2.8a - un bullone è generalmente schiacciato su una due piastre
            NA1_34_ver_bul_BpRd(contBul) = 0.6 * PI * (NA1_32_bul_dati.Esse_(-1) * UML) * (e * UML) * MA4_acc_ftk_eff_(e, -1, 0) / MA4_gammaM2_()

        Next

        ' 6.5.5 resistenza a trazione

        NA1_34_ver_bul_FtRd = 0.9 * MA4_viti_ftb_(-1, 0) * NA1_32_bul_dati.Ares_(-1) / MA4_gammaM2_()

    End Sub


    ''' <summary>
    ''' Computes shear demand per bolt for every combination. Ty, Tz and MomT are shared equally
    ''' among four bolts. The torsional share becomes a vector for each bolt's position and is added
    ''' to the direct shears, and the resultant length is stored in FvEd_tot.
    ''' </summary>
    Public Sub NA1_50_ver_bul_Fved()

        Dim contSol2, contbul As Integer
        Dim lunghezza_bul As Double
        Dim delta_ind1(1) As Double
        Dim FveMt(1), Fvezmom_eff(1), Fveymom_eff(1) As Double
        Dim FveM1(1) As Double

        ' Radius of bolt 0 from the origin, scaled by UML. The torsional force uses this one
        ' radius for all four bolts.
        lunghezza_bul = Lunghezza_Segmento_(0, 0, NA1_50_coord_bul_Z_(0), NA1_50_coord_bul_Y_(0)) * UML

        For contSol2 = 0 To NA1_32_sol(0).Numero - 1

            ' sollecitazioni

            NA1_34_ver_bul_FvEd_Ty(contSol2) = NA1_32_sol(0).Ty(contSol2) / 4
            ' Direct shears are vectors in (Z, Y) order, matching delta_ind1: Tz/4 on the first
            ' component and Ty/4 on the second.
            Fveymom_eff(0) = 0
            Fveymom_eff(1) = NA1_34_ver_bul_FvEd_Ty(contSol2)

            NA1_34_ver_bul_FvEd_Tz(contSol2) = NA1_32_sol(0).Tz(contSol2) / 4
            Fvezmom_eff(0) = NA1_34_ver_bul_FvEd_Tz(contSol2)
            Fvezmom_eff(1) = 0

            ' Torsional force per bolt is MomT / radius / 4. Example: MomT 2000 at radius 50 gives
            ' 10.
            NA1_34_ver_bul_FvEd_Mt(contSol2) = NA1_32_sol(0).MomT(contSol2) / lunghezza_bul / 4

            For contbul = 0 To 3

                delta_ind1(0) = NA1_50_coord_bul_Z_(contbul)
                delta_ind1(1) = NA1_50_coord_bul_Y_(contbul)
                ' FveMt is built from this bolt's (Z, Y) position and the torsional share, then
                ' summed with both direct-shear vectors into FveM1.
                vettoreortogonale_e_fissa_lunghezza(delta_ind1, FveMt, NA1_34_ver_bul_FvEd_Mt(contSol2))
                somma_vettori(Fvezmom_eff, Fveymom_eff, FveMt, FveM1)
                NA1_34_ver_bul_FvEd_tot(contSol2, contbul) = modulo_vettore_(FveM1)
            Next

        Next

    End Sub


    ''' <summary>
    ''' Finds the combination and bolt with the lowest combined factor. Any value below 9999999,
    ''' including the guard value 999, is taken. If every factor is infinite because demands are
    ''' zero, the ByRef arguments stay as passed.
    ''' </summary>
    Public Sub NA1_50_ver_bul_fs_comb_min(ByRef punsol As Integer, ByRef punbul As Integer)

        Dim punsol_ As Integer, punbul_ As Integer, f, fsmin As Double
        fsmin = 9999999
        For punsol_ = 0 To NA1_32_sol(0).Numero - 1
            For punbul_ = 0 To 3
                If fsmin > NA1_50_ver_bul_fs_combinata_(punsol_, punbul_) Then
                    f = NA1_50_ver_bul_fs_combinata_(punsol_, punbul_)
                    fsmin = f
                    punsol = punsol_
                    punbul = punbul_
                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' Largest absolute tension over all combinations and four bolts, with the earliest kept on
    ''' ties.
    ''' </summary>
    Public Sub NA1_50_ver_bul_FtEd_max(ByRef punsol As Integer, ByRef punbul As Integer)

        Dim contSol2, contbul As Integer
        Dim valore_minimo As Double

        valore_minimo = -1

        For contSol2 = 0 To NA1_32_sol(0).Numero - 1
            For contbul = 0 To 3

                If valore_minimo < Abs(NA1_34_ver_bul_FtEd(contSol2, contbul)) Then
                    valore_minimo = Abs(NA1_34_ver_bul_FtEd(contSol2, contbul))
                    punsol = contSol2
                    punbul = contbul
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Largest resultant shear over all combinations and four bolts, with the earliest kept on
    ''' ties.
    ''' </summary>
    Public Sub NA1_50_ver_bul_FvEd_tot_max(ByRef punsol As Integer, ByRef punbul As Integer)

        Dim contSol2, contbul As Integer
        Dim valore_minimo As Double

        valore_minimo = -1

        For contSol2 = 0 To NA1_32_sol(0).Numero - 1
            For contbul = 0 To 3

                If valore_minimo < Abs(NA1_34_ver_bul_FvEd_tot(contSol2, contbul)) Then
                    valore_minimo = Abs(NA1_34_ver_bul_FvEd_tot(contSol2, contbul))
                    punsol = contSol2
                    punbul = contbul
                End If
            Next
        Next

    End Sub



    ''' <summary>
    ''' Runs combined, tension, bearing and punching checks in that order, flagging codes 1 to 4 for
    ''' each factor below 1. fsmin and da_dove_fsmin give the lowest factor and which check (0–3)
    ''' produced it, with earlier checks winning ties. Example: 1.2, 0.8, 1.5, 0.9 returns "NO",
    ''' fsmin 0.8, source 1 and messaggio " 2 4".
    ''' </summary>
    Public Function NA1_50_ver_bul_controllo_(ByVal punsol As Integer, ByVal punbul As Integer, Optional ByRef fsmin As Double = 1, Optional ByRef da_dove_fsmin As Integer = 0, Optional ByRef messaggio As String = "") As String

        ' RITORNO DELLA FUNZIONE: 
        ' "SI"   "NO"
        ' fsmin - minimo fattore di sicurezza
        ' da_dove_fsmin - 0 combinata, 1 trazione, ... 
        ' messaggio
        Dim f As Double

        NA1_50_ver_bul_controllo_ = "SI"
        messaggio = ""

        f = NA1_50_ver_bul_fs_combinata_(punsol, punbul)
        ' fsmin is seeded with the combined factor, so it is set even when every check passes.
        fsmin = f
        da_dove_fsmin = 0

        If f < 0.9999999 Then
            NA1_34_ver_msg_attivo(1) = 1
            messaggio = messaggio & " 1"
            NA1_50_ver_bul_controllo_ = "NO"
        End If
        f = NA1_50_ver_bul_fs_trazione_(punsol, punbul)
        If f < fsmin Then
            fsmin = f
            da_dove_fsmin = 1
        End If

        If f < 0.9999999 Then
            NA1_34_ver_msg_attivo(2) = 1
            messaggio = messaggio & " 2"
            NA1_50_ver_bul_controllo_ = "NO"
        End If
        f = NA1_50_ver_bul_fs_rifollamento_(punsol, punbul)
        If f < fsmin Then
            fsmin = f
            da_dove_fsmin = 2
        End If

        If f < 0.9999999 Then
            NA1_34_ver_msg_attivo(3) = 1
            messaggio = messaggio & " 3"
            NA1_50_ver_bul_controllo_ = "NO"
        End If
        f = NA1_50_ver_bul_fs_punzonamento_(punsol, punbul)
        If f < fsmin Then
            fsmin = f
            da_dove_fsmin = 3
        End If

        If f < 0.9999999 Then
            NA1_34_ver_msg_attivo(4) = 1
            messaggio = messaggio & " 4"
            NA1_50_ver_bul_controllo_ = "NO"
        End If

    End Function

    Public Function NA1_50_ver_bul_fs_trazione_(ByVal punsol As Integer, ByVal punbul As Integer) As Double

        ' Tension factor from FtRd and the tension demand of this combination and bolt.
        NA1_50_ver_bul_fs_trazione_ = NA1_50_fs_(NA1_34_ver_bul_FtRd, NA1_34_ver_bul_FtEd(punsol, punbul))

    End Function

    Public Function NA1_50_ver_bul_fs_rifollamento_(ByVal punses As Integer, ByVal punbul As Integer) As Double
        Dim s As String

        s = ""
        ' Bearing uses the lower of the two bearing resistances against the resultant shear.
        NA1_50_ver_bul_fs_rifollamento_ = NA1_50_fs_(NA1_50_ver_bul_FbRd_(s), NA1_34_ver_bul_FvEd_tot(punses, punbul))

    End Function


    Public Function NA1_50_ver_bul_fs_punzonamento_(ByVal punses As Integer, ByVal punbul As Integer, Optional ByRef ritorno As Integer = 1) As Double
        ' RITORNO
        ' ritorno - codifica cosa e' minimo
        ' 0 filetto   1 liscio
        Dim s As String

        s = ""
        ' Punching uses the lower of the two punching resistances against the tension demand.
        NA1_50_ver_bul_fs_punzonamento_ = NA1_50_fs_(NA1_50_ver_bul_BpRd_(s), NA1_34_ver_bul_FtEd(punses, punbul))

    End Function

    ''' <summary>
    ''' Interaction coefficient is |Fv|/FvRd + |Ft|/(1.4·FtRd), returned as its reciprocal. Example:
    ''' Fv 30, FvRd 60, Ft 42, FtRd 50 give 0.5+0.6=1.1 and factor 0.909. With both demands zero, a
    ''' is 0 and the Double division gives positive infinity.
    ''' </summary>
    Public Function NA1_50_ver_bul_fs_combinata_(ByVal punses As Integer, ByVal punbul As Integer, Optional ByRef coeff_interazione As Double = 1, Optional ByRef ritorno As Integer = 1) As Double
        Dim a As Double

        ritorno = 1
        ' Resistances still at zero, such as the numeric defaults before NA1_50_ver_bul_Rd runs,
        ' return 999 with ritorno 0 instead of being divided by.
        If NA1_34_ver_bul_FvRd < 0.0000001 Or NA1_34_ver_bul_FtRd < 0.0000001 Then
            ritorno = 0
            NA1_50_ver_bul_fs_combinata_ = 999
            Exit Function
        End If

        a = Abs(NA1_34_ver_bul_FvEd_tot(punses, punbul)) / NA1_34_ver_bul_FvRd + Abs(NA1_34_ver_bul_FtEd(punses, punbul)) / (1.4 * NA1_34_ver_bul_FtRd)
        coeff_interazione = a
        NA1_50_ver_bul_fs_combinata_ = 1 / a

    End Function

    Public Function NA1_50_ver_bul_BpRd_(Optional ByRef cosa As String = "") As Double

        ' cosa reports "P" for index 0 and "T" for index 1, and a tie gives "P".
        If NA1_34_ver_bul_BpRd(0) <= NA1_34_ver_bul_BpRd(1) Then
            cosa = "P"
            NA1_50_ver_bul_BpRd_ = NA1_34_ver_bul_BpRd(0)
        Else
            cosa = "T"
            NA1_50_ver_bul_BpRd_ = NA1_34_ver_bul_BpRd(1)
        End If

    End Function

    Public Function NA1_50_ver_bul_FbRd_(Optional ByRef cosa As String = "") As Double

        ' Same selection rule as the punching resistance, applied to the two bearing resistances.
        If NA1_34_ver_bul_FbRd(0) <= NA1_34_ver_bul_FbRd(1) Then
            cosa = "P"
            NA1_50_ver_bul_FbRd_ = NA1_34_ver_bul_FbRd(0)
        Else
            cosa = "T"
            NA1_50_ver_bul_FbRd_ = NA1_34_ver_bul_FbRd(1)
        End If

    End Function


    ' ROUTINE DI LETTURA O SCRITTURA CHE INDIVIDUANO LA CELLA
    ' ASSOCIATA AD UNA SOLLECITAZIONE NEL DBSOL 


    ' verifica servizio trave


    Public Function NA1_50_ver_servizio_casinodi_(ByVal db1 As Integer, ByVal punsol As Integer) As String
        Dim cas, ses, nod As Integer

        ' The label starts with the one-based combination number. When the table's locale field is
        ' 0, the Cas, ses and Nod values are read from the description with Val, which yields 0
        ' for non-numeric text, and appended in their own formats.
        NA1_50_ver_servizio_casinodi_ = formatta2_(punsol + 1, "(FD_04)(NP_1)(SC_|)", 1)

        If NA1_32_sol(db1).locale = 0 Then
            cas = Val(estraistringadiretto_(NA1_32_sol(db1).descr(punsol), "Cas", "0", 0, 0))
            ses = Val(estraistringadiretto_(NA1_32_sol(db1).descr(punsol), "ses", "0", 0, 0))
            nod = Val(estraistringadiretto_(NA1_32_sol(db1).descr(punsol), "Nod", "0", 0, 0))
            NA1_50_ver_servizio_casinodi_ += formatta2_(cas, "(FD_03)(NP_1)(SC_-)", 1)
            NA1_50_ver_servizio_casinodi_ += formatta2_(ses, "(FD_02)(NP_1)(SC_|)", 1)
            NA1_50_ver_servizio_casinodi_ += formatta2_(nod, "(FD_05)(NP_1)(SC_|)", 1)
        End If

    End Function


    Public Sub NA1_50_ver_annulla_stampa(ByVal cosa_stampare(,) As Integer)
        Dim conti, contj As Integer

        ' Arrays are reference types, so this ByVal parameter still lets the routine clear the
        ' caller's matrix.
        For conti = 0 To UBound(cosa_stampare, 1)
            For contj = 0 To UBound(cosa_stampare, 2)
                cosa_stampare(conti, contj) = 0
            Next
        Next
    End Sub

    Public Sub NA1_50_ver_aggiungi_stampa(ByVal cosa_stampare(,) As Integer, ByVal pmax1 As Integer, ByVal pmax2 As Integer)
        Dim conti, contj As Integer

        ' Marks only cell (pmax1, pmax2) with 1 in the caller's matrix and leaves the others.
        ' Out-of-bounds indices change nothing.
        For conti = 0 To UBound(cosa_stampare, 1)
            For contj = 0 To UBound(cosa_stampare, 2)
                If conti = pmax1 And contj = pmax2 Then
                    cosa_stampare(conti, contj) = 1
                    Exit Sub
                End If
            Next
        Next
    End Sub


    Public Function NA1_50_sol_deltaX_valore_() As Double

        ' tipo 0 gives no offset, 1 gives half of NA1_32_trv.h, and any other value gives
        ' NA1_31_sol_deltaX_ass_valore.
        If NA1_31_sol_deltaX_tipo = 0 Then
            NA1_50_sol_deltaX_valore_ = 0
        ElseIf NA1_31_sol_deltaX_tipo = 1 Then
            NA1_50_sol_deltaX_valore_ = NA1_32_trv.h / 2
        Else
            NA1_50_sol_deltaX_valore_ = NA1_31_sol_deltaX_ass_valore
        End If

    End Function


    ''' <summary>
    ''' Nr, MomT and MomZ are negated on the way in and SR32_forzeR1 maps the vectors. The first
    ''' force and the first and third moments are then negated again. Results land in the caller's
    ''' arrays, since arrays passed ByVal share their elements.
    ''' </summary>
    Public Sub NA1_50_sol_sistema_saldature_lato_arcareccio(ByVal punses As Integer, ByVal arc_forze() As Double, ByVal arc_momen() As Double)

        Dim forze_ric(2), momen_ric(2) As Double

        forze_ric(0) = -NA1_32_sol(0).Nr(punses)
        forze_ric(1) = NA1_32_sol(0).Ty(punses)
        forze_ric(2) = NA1_32_sol(0).Tz(punses)
        momen_ric(0) = -NA1_32_sol(0).MomT(punses)
        momen_ric(1) = NA1_32_sol(0).MomY(punses)
        momen_ric(2) = -NA1_32_sol(0).MomZ(punses)

        NA1_32_rif_sald_arcareccio.SR32_forzeR1(forze_ric, momen_ric, arc_forze, arc_momen)

        arc_forze(0) = -arc_forze(0)
        arc_momen(0) = -arc_momen(0)
        arc_momen(2) = -arc_momen(2)

    End Sub


    ''' <summary>
    ''' For each of the six components, row 0 of NA1_34_sol_punmax gets the index of the smallest
    ''' value and row 1 the largest. The first combination seeds both rows, strict comparisons keep
    ''' the earliest on ties, and an empty table leaves the array untouched.
    ''' </summary>
    Public Sub NA1_50_sol_punmax(ByVal db1 As Integer)
        Dim punses, puntip As Integer
        ' inizilizzazione punmax
        ' per ogni tipo
        For punses = 0 To NA1_32_sol(db1).Numero - 1
            For puntip = 0 To 5
                If punses = 0 Then
                    NA1_34_sol_punmax(0, puntip) = punses
                    NA1_34_sol_punmax(1, puntip) = punses
                Else
                    If NA1_50_sol_valore_(db1, NA1_34_sol_punmax(0, puntip), puntip) > NA1_50_sol_valore_(db1, punses, puntip) Then
                        NA1_34_sol_punmax(0, puntip) = punses
                    End If
                    If NA1_50_sol_valore_(db1, NA1_34_sol_punmax(1, puntip), puntip) < NA1_50_sol_valore_(db1, punses, puntip) Then
                        NA1_34_sol_punmax(1, puntip) = punses
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes nuovovalore and returns 1, or returns 0 without writing when the stored value is
    ''' already within 1e-7, so callers can tell whether anything changed. Any puntip outside 0–4
    ''' writes MomZ.
    ''' </summary>
    Public Function NA1_50_sol_assegna_(ByVal db1 As Integer, ByVal nuovovalore As Double, ByVal punses As Integer, ByVal puntip As Integer) As Integer
        Dim a As Double

        a = NA1_50_sol_valore_(db1, punses, puntip)
        If Abs(a - nuovovalore) < 0.0000001 Then
            NA1_50_sol_assegna_ = 0
            Exit Function
        End If

        If puntip = 0 Then
            NA1_32_sol(db1).Nr(punses) = nuovovalore
        ElseIf puntip = 1 Then
            NA1_32_sol(db1).Ty(punses) = nuovovalore
        ElseIf puntip = 2 Then
            NA1_32_sol(db1).Tz(punses) = nuovovalore
        ElseIf puntip = 3 Then
            ' momento torcente
            NA1_32_sol(db1).MomT(punses) = nuovovalore
        ElseIf puntip = 4 Then
            ' momento intorno a Y
            NA1_32_sol(db1).MomY(punses) = nuovovalore
        Else
            ' momento  intorno a Z
            NA1_32_sol(db1).MomZ(punses) = nuovovalore
        End If

        NA1_50_sol_assegna_ = 1

    End Function

    Public Sub NA1_50_sol_scambiaposizione_(ByVal db1 As Integer, ByVal pos1 As Integer, ByVal pos2 As Integer)

        ' Positions outside the table, or equal positions, do nothing. Otherwise the six
        ' components and the description trade places.
        If pos1 < 0 Or pos2 < 0 Or pos1 > NA1_32_sol(db1).Numero - 1 Or pos2 > NA1_32_sol(db1).Numero - 1 Or pos1 = pos2 Then
            Exit Sub
        End If

        scambio(NA1_32_sol(db1).Nr(pos1), NA1_32_sol(db1).Nr(pos2))
        scambio(NA1_32_sol(db1).Ty(pos1), NA1_32_sol(db1).Ty(pos2))
        scambio(NA1_32_sol(db1).Tz(pos1), NA1_32_sol(db1).Tz(pos2))
        scambio(NA1_32_sol(db1).MomT(pos1), NA1_32_sol(db1).MomT(pos2))
        scambio(NA1_32_sol(db1).MomY(pos1), NA1_32_sol(db1).MomY(pos2))
        scambio(NA1_32_sol(db1).MomZ(pos1), NA1_32_sol(db1).MomZ(pos2))
        scambio(NA1_32_sol(db1).descr(pos1), NA1_32_sol(db1).descr(pos2))
    End Sub

    Public Sub NA1_50_sol_copia_(ByVal db1 As Integer, ByVal origine As Integer, ByVal destinaz As Integer)

        ' Negative positions show a warning box (style 48, exclamation) and copy nothing. Upper
        ' bounds are left to the caller.
        If origine < 0 Or destinaz < 0 Then
            MsgBox("Copia sestetto: posizione incompatibile.", 48)
            Exit Sub
        End If
        If origine = destinaz Then Exit Sub

        NA1_32_sol(db1).Nr(destinaz) = NA1_32_sol(db1).Nr(origine)
        NA1_32_sol(db1).Ty(destinaz) = NA1_32_sol(db1).Ty(origine)
        NA1_32_sol(db1).Tz(destinaz) = NA1_32_sol(db1).Tz(origine)
        NA1_32_sol(db1).MomT(destinaz) = NA1_32_sol(db1).MomT(origine)
        NA1_32_sol(db1).MomY(destinaz) = NA1_32_sol(db1).MomY(origine)
        NA1_32_sol(db1).MomZ(destinaz) = NA1_32_sol(db1).MomZ(origine)
        NA1_32_sol(db1).descr(destinaz) = NA1_32_sol(db1).descr(origine)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Deletes by shifting each later combination down one slot and then reducing Numero. Example:
    ''' Numero 5 and punses 1 copy 2→1, 3→2, 4→3 and leave Numero 4. Slot 4 keeps its old data
    ''' beyond the count.
    ''' </summary>
    Public Sub NA1_50_sol_elimina(ByVal db1 As Integer, ByVal punses As Integer)
        Dim c As Integer

        For c = punses To NA1_32_sol(db1).Numero - 2
            NA1_50_sol_copia_(db1, c + 1, c)
        Next

        NA1_32_sol(db1).Numero = NA1_32_sol(db1).Numero - 1

    End Sub

End Module

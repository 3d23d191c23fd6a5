' Builds a 2D frame finite-element model of the wall's stem and foundation in the shared solver
' f2d, solves it for every load case, and turns the solution into section forces, stresses,
' resistances, safety factors, reactions and a reinforcement and cost take-off stored in the RIS_
' arrays. fe3_CalcolaFem sets the order: nodes, then elements, then check sections, then unknowns
' and incidences, then springs; then for each case it applies loads, runs a solve loop that
' switches foundation springs on or off, and stores results. Nodes are renumbered while the mesh
' is built, so the FEM_p* pointer fields are swapped alongside every node swap. Unknowns are found
' by searching their info strings. Most state lives in module-level globals shared with other
' modules, and m_pfd/m_pmat are one section and material pair refilled for each section checked.
Imports MideVan
Imports MideVan2.FemUtl.Utili

Namespace TorreVik
Module FemLocale

    ''' <summary>
    ''' Very large inertia (Jinfinito) and area (Ainfinito) given to rigid link elements: junctions
    ''' between conci, the foundation stretch under the stem and the link from the stem foot to the
    ''' central foundation node.
    ''' </summary>
    Private Const Jinfinito As Double = 1.0E+10
    Private Const Ainfinito As Double = 1.0E+07

    ''' <summary>
    ''' Stiffness given to springs that must act as fixed supports: rigid external constraints, both
    ''' directions at tie-rod far ends, and the horizontal restraint of the foundation when no
    ''' sliding stiffness is given.
    ''' </summary>
    Private Const KmollaInfinito As Double = 1.0E+08

    ''' <summary>
    ''' One reinforced-section object reused for every check section.
    ''' ModuloCalcolo.prepara_pfd_fusto and prepara_pfd_fnd refill it before each stress or
    ''' resistance calculation, so anything read from it refers only to the section prepared last.
    ''' </summary>
    Private m_pfd As New p_calsez.pfd_classePrincipale.PfdEc2(50, 300, 20, 4, 10)    'Generica PFD
    ''' <summary>
    ''' Material data passed with m_pfd to the section routines; the serviceability limits read
    ''' characteristic strengths from it through m82_fyk_ and m82_fck_.
    ''' </summary>
    Private m_pmat As New p_calsez.materialiCA08_funzioniedati.materiali08_dati

#Region " Fem Locale "

    ''' <summary>
    ''' Runs the whole analysis: builds the model once, then for each load case computes pressures,
    ''' applies loads, solves, stores results and runs the checks, and finally merges duplicate
    ''' sections, updates quantities and warns about overturned cases. When any step sets ritorno to
    ''' 0 the method returns at once, so results are only partly filled.
    ''' </summary>
    Public Sub fe3_CalcolaFem(ByVal TagliRaccordati As Boolean, ByRef ritorno As Integer)

        ' The caller's TagliRaccordati is ignored. Foundation shears get the tributary-pressure
        ' correction in fe3_memorizzarisultati only when there are no piles.
        If ESG1_pali_si = True Then
            TagliRaccordati = False
        Else
            TagliRaccordati = True
        End If

        'Dichiarazioni Molle in Fondazione
        Dim nnod As Integer
        ' Foundation spring bookkeeping filled by fe3_InserisciMolleInFondazione: node numbers,
        ' vertical-unknown numbers, spring numbers and tributary areas. Entries 0..nnod-1 are
        ' used, and each array has room for 151 entries.
        Dim pnodfond(150) As Integer, pincfond(150) As Integer, pmolfond(150) As Integer
        Dim Amolle(150) As Double
        ' quante counts solver passes, esito becomes 1 only for a case that was solved and
        ' accepted, and molleinmod/molleattive are reported by each spring update.
        Dim quante, esito, molleinmod, molleattive As Integer

        'Reset FEM
        ResettaTutto(f2d)

        'Inserisco Punti e Aste
        fe3_InserisciPunti(ritorno) : If ritorno = 0 Then Exit Sub
        ' Elements join nodes that fe3_InserisciPunti has already ordered, and check sections are
        ' read from those elements before any unknown exists. The unknowns and incidences come
        ' after, so they follow the final node numbering.
        fe3_InserisciAste(ritorno) : If ritorno = 0 Then Exit Sub

        'Assegnazione sezioni di verifica
        fe3_AssegnaSezioniVerifica(ritorno) : If ritorno = 0 Then Exit Sub

        'Caratterizzo i nodi
        fe3_CreazioneMatriceIncidenza(ritorno) : If ritorno = 0 Then Exit Sub

        'Inserisco le molle
        fe3_InserisciMolleInFondazione(nnod, pnodfond, pincfond, pmolfond, Amolle, ritorno) : If ritorno = 0 Then Exit Sub
        ' Needs the unknowns created by fe3_CreazioneMatriceIncidenza, because each spring is
        ' attached to a node's unknown found by name.
        fe3_InserisciMollaVincoloEsterno_Tirante(ritorno) : If ritorno = 0 Then Exit Sub

        'Aggiorno i valori dei carichi
        CalcolaKhKv()

        ' Every case is solved on the same mesh and springs. Only loads, the solution vector and
        ' foundation spring values are reset between cases.
        For PunCas As Integer = 0 To CAS1_num - 1

            'Calcolo Pressioni e Spinte
            SpinTer.CalcolaForzePressioni(PunCas)

            'Per le Visualizzazioni
            Application.DoEvents()

            'Reset Carichi
            ResettaCarichiAgenti(f2d)

            'Inserimento Carichi Agenti sul fusto
            fe3_InserisciCarichiAsteFusto(PunCas, ritorno) : If ritorno = 0 Then Exit Sub
            ' Stem element pressures, stem nodal loads, foundation element loads and foundation
            ' nodal loads are added in turn to the load set cleared just above.
            fe3_InserisciCarichiNodiFusto(PunCas, ritorno) : If ritorno = 0 Then Exit Sub
            fe3_InserisciCarichiAsteFondazione(PunCas, ritorno) : If ritorno = 0 Then Exit Sub
            fe3_InserisciCarichiNodiFondazione(PunCas, ritorno) : If ritorno = 0 Then Exit Sub

            'Reset Valore Molle e Risoluzione Fem
            If ESG1_pali_si = False OrElse (ESG1_pali_si = True AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1) Then
                ' Zeroes the previous solution and gives every foundation spring full stiffness,
                ' so the first update below finds no positive displacement and keeps all springs.
                fe3_ResettaValoreMolleInFondazione(nnod, pincfond, pmolfond, Amolle)

                esito = 0
                quante = 0
OPM_inizio:
                ' Each pass switches off springs whose vertical displacement is positive and
                ' restores the rest. Trace: on pass 0 the zeroed solution changes nothing, but
                ' quante is 0, so the system is solved. If pass 1 then changes no spring, esito
                ' becomes 1 and the loop ends with the last solution.
                fe3_AssegnaValoreMolleInFondazione(nnod, pincfond, pmolfond, Amolle, molleinmod, molleattive, ritorno) : If ritorno = 0 Then Exit Sub
                If molleinmod = 0 And quante > 0 Then esito = 1 : GoTo OPM_fine
                ' With at most one spring still active the foundation cannot hold the wall. The
                ' loop ends with esito still 0, and the case is reported as overturned.
                If molleattive <= 1 Then GoTo OPM_fine
                ' The stiffness solve comes first on each pass, because spring values change the
                ' stiffness; the load solve then uses it.
                f2d.fem_risolvo_sistema_str(ritorno) : If ritorno = 0 Then Exit Sub
                If quante = 0 Then
                    ' Self weight is added only on the first pass, between the first stiffness
                    ' solve and the first load solve. Later passes only change spring stiffness
                    ' and keep the loads already applied.
                    fe3_InserisciPesoProprio(PunCas, ritorno) : If ritorno = 0 Then Exit Sub    'Dai risultati iniziali
                End If
                f2d.fem_risolvo_sistema_car(ritorno) : If ritorno = 0 Then Exit Sub
                Application.DoEvents()
                quante = quante + 1
                ' Allows at most 101 solves. If springs are still changing after that, esito stays
                ' 0 and the case is handled as overturned.
                If quante <= 100 Then GoTo OPM_inizio
OPM_fine:
            Else
                ' With piles and no Winkler springs, one linear solve is done. Any failing step
                ' sets esito to 0, but the steps after it still run.
                esito = 1

                f2d.fem_risolvo_sistema_str(ritorno)
                If ritorno = 0 Then esito = 0

                fe3_InserisciPesoProprio(PunCas, ritorno)       'Dai risultati iniziali
                If ritorno = 0 Then esito = 0

                f2d.fem_risolvo_sistema_car(ritorno)
                If ritorno = 0 Then esito = 0
            End If

            ' Case not accepted: its results are zeroed and flagged -1. The flag drives the final
            ' warning, and no checks run for this case.
            If esito = 0 Then
                'Muro ribaltato
                AzzeraRisultati(PunCas)
                RIS_ER_fs(PunCas) = -1

            Else

                ' Results are stored before the reactions and checks, because those routines read
                ' the section results and the solution left in f2d.
                RIS_ER_fs(PunCas) = 1
                'Memorizzo i Risultati
                fe3_memorizzarisultati(PunCas, TagliRaccordati, ritorno) : If ritorno = 0 Then Exit Sub

                'Calcolo Reazioni Vincolari
                fe3_CalcolaReazioniVincolari(PunCas, nnod, pnodfond, ritorno) : If ritorno = 0 Then Exit Sub
                If VINC1_Si = True Then
                    For i As Integer = 0 To VINC1_num - 1
                        fe3_CalcolaReazioneVincolo(PunCas, i, ritorno) : If ritorno = 0 Then Exit Sub
                    Next
                End If
                If ESG1_tirt_si = True Then
                    For i As Integer = 0 To ESG1_tirt_num - 1
                        fe3_CalcolaReazioneTirante(PunCas, i, ritorno) : If ritorno = 0 Then Exit Sub
                    Next
                End If
                If ESG1_pali_si = True Then
                    For i As Integer = 0 To ESG1_pali_num - 1
                        fe3_CalcolaReazionePalo(PunCas, i, ritorno) : If ritorno = 0 Then Exit Sub
                    Next
                End If

                If ESG1_dent_si = True Then
                    VerificaDente(PunCas)
                End If
                If fe_armT_si = True Then
                    VerificaAliCAP(PunCas)
                End If
                'Verifica del taglio all'interfaccia acciaio
                If fe_stf_si = True AndAlso fe_stf_intcls_si = True Then
                    VerificaTaglioInterfaccia(PunCas)
                End If
                'Verifica Armatura di Fissaggio
                If fe_armF_anccos_si = True Then
                    VerificaArmaturaFissaggio(PunCas)
                End If
                ' These three checks run for every accepted case, whatever the reinforcement and
                ' anchoring options.
                VerificaCapPortanteScivolamento(PunCas)
                StabRib.CalcolaStabilitaRibaltamento(PunCas)
                StabPen.CalcolaStabilitaPendio(PunCas)

            End If

        Next

        'Elimino le sezioni inutili
        fe3_EliminaSezioniInutili(ritorno) : If ritorno = 0 Then Exit Sub

        'Computo
        AggiornaComputo()

        ' Builds a dash-separated list of 1-based case numbers flagged -1. For example, cases 0
        ' and 2 give "1-3".
        Dim cepool As String = String.Empty
        For ii As Integer = 0 To CAS1_num - 1
            If RIS_ER_fs(ii) = -1 Then
                If Not String.IsNullOrEmpty(cepool) Then cepool &= "-"
                cepool &= String.Format("{0}", ii + 1)
            End If
        Next

        If (Not String.IsNullOrEmpty(cepool)) Then
            Dim mess1 As String = String.Empty
            ' The language code is compared without regard to case. Any code other than "en" gets
            ' the Italian text.
            If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
                mess1 = "WARNING: Convergence error, the wall overturns (case/s " & cepool & ")" & vbCrLf
                mess1 &= "Unable to proceed with the calculation" & vbCrLf
                mess1 &= "ALL RESULTS ARE INVALID" & vbCrLf
                mess1 &= "CHANGE GEOMETRY/LOADS AND RESTART THE CALCULATION!!"
            Else
                mess1 = "ATTENZIONE: Errore di convergenza, muro ribaltato (caso/i " & cepool & ")" & vbCrLf
                mess1 &= "Impossibile procedere col calcolo" & vbCrLf
                mess1 &= "TUTTI I RISULTATI VANNO SCARTATI" & vbCrLf
                mess1 &= "CAMBIARE GEOMETRIA/CARICHI E RIAVVIARE IL CALCOLO!!"
            End If
            MessageBox.Show(mess1, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Computes steel quantities and the wall cost. Each bar group weighs length × πd²/4 × 0.00785
    ''' × count, and lengths are divided by 100 before storing. Shaped bars give the longitudinal
    ''' totals (_l). Transverse stem bars, stem stirrups and transverse foundation bars give the _t
    ''' totals. The final cost adds the steel cost to the concrete cost from
    ''' fe3_InserisciPesoProprio.
    ''' </summary>
    Public Sub AggiornaComputo()

        ' Every accumulator is reset first, so repeated calls do not add up.
        RIS_PesFondazAcc = 0 : RIS_LunFondazAcc = 0
        RIS_PesFustoAcc = 0 : RIS_LunFustoAcc = 0
        RIS_PesFustoAcc_stf = 0 : RIS_LunFustoAcc_stf = 0
        RIS_PesFustoAcc_trv = 0 : RIS_LunFustoAcc_trv = 0
        RIS_PesFondAcc_atf = 0 : RIS_LunFondAcc_atf = 0
        RIS_PesTotaleAcc = 0 : RIS_LunTotaleAcc = 0
        RIS_PesTotaleAcc_l = 0 : RIS_LunTotaleAcc_l = 0
        RIS_PesTotaleAcc_t = 0 : RIS_LunTotaleAcc_t = 0

        Dim AreaFerro As Double = 0
        Dim LungFerro As Double = 0
        Dim PuntaleF As Double = 0
        Dim DiamFerro As Double = 0
        Dim PuntalePassoF, Puntale100F As Integer
        For PunFer As Integer = 0 To fe1_nrofor - 1
            DiamFerro = fe1_diamet(PunFer)
            PuntaleF = fe1_nrofer(PunFer)
            ' Length comes from the bar's shape. Groups whose type contains "ferrifond" count as
            ' foundation, all others as stem.
            LungFerro = Module1.LunghezzaFormaFerro_(PunFer)
            ' Example: diameter 1.6 gives area 2.0106, so 5 bars 300 long weigh 300 × 2.0106 ×
            ' 0.00785 × 5 ≈ 23.68, with length 300 × 5 / 100 = 15.
            AreaFerro = DiamFerro * DiamFerro * Math.PI / 4.0
            If fe1_tipfer(PunFer).Contains("ferrifond") Then
                RIS_PesFondazAcc += LungFerro * AreaFerro * 0.00785 * PuntaleF
                RIS_LunFondazAcc += LungFerro * PuntaleF / 100.0
            Else
                RIS_PesFustoAcc += LungFerro * AreaFerro * 0.00785 * PuntaleF
                RIS_LunFustoAcc += LungFerro * PuntaleF / 100.0
            End If
        Next

        'Traversi
        If fe_armT_si = True Then
            Dim Area As Double

            For q As Integer = 0 To fe_armT_numTratti - 1

                'Orizzontali
                PuntalePassoF = CInt(fe_armT_altTratti(q) / fe_armT_M_passoT(q))
                RIS_LunFustoAcc_trv += ESG1_intmod_val * PuntalePassoF

                Area = fe_armT_M_diamT(q) * fe_armT_M_diamT(q) * Math.PI / 4.0
                RIS_PesFustoAcc_trv += ESG1_intmod_val * Area * 0.00785 * PuntalePassoF

                'Verticali
                Puntale100F = CInt(fe_armT_altTratti(q) / fe_armT_V_passoT(q))
                RIS_LunFustoAcc_trv += ESG1_intmod_val * Puntale100F

                Area = fe_armT_V_diamT(q) * fe_armT_V_diamT(q) * Math.PI / 4.0
                RIS_PesFustoAcc_trv += ESG1_intmod_val * Area * 0.00785 * Puntale100F

            Next

            ' Lengths are divided by 100 once, after all tracts, to match the other length totals.
            RIS_LunFustoAcc_trv /= 100.0

        End If

        If fe_atf_si = True Then

            Dim lu As Double
            ' lu is the horizontal span between cp2 points 3 and 2. Both sides use it to
            ' interpolate the lower edge height along the foundation.
            lu = cp2_cx(2, 0) - cp2_cx(3, 0)

            ' A side is counted only when its bar count, spacing and diameter are all positive.
            If fe_atf_numB(0) > 0 AndAlso fe_atf_pasS(0) > 0 AndAlso fe_atf_diam(0) > 0 Then
                Dim laS, lsS, ldS, lmS, PAreaF, PuntalePasso, numb As Double
                laS = cp2_cx(5, 0) - cp2_cx(3, 0)
                lsS = cp2_cz(4, 0) - cp2_cz(3, 0)
                ' ldS is the height at the end of laS, measured from the line through points 3 and
                ' 2 interpolated at laS/lu. lmS is its mean with the start height lsS.
                ldS = cp2_cz(5, 0) - (cp2_cz(3, 0) + (cp2_cz(2, 0) - cp2_cz(3, 0)) * laS / lu)
                lmS = 0.5 * (lsS + ldS)
                PAreaF = Math.PI / 4.0 * fe_atf_diam(0) * fe_atf_diam(0)

                ' The bar count laS / spacing is not rounded, and each bar is lmS + 20 long, times
                ' numB. Example: laS 100, spacing 20, lmS 40, numB 2 gives 5 × 60 × 2 = 600.
                PuntalePasso = (laS / fe_atf_pasS(0))           'barre di armatura longitudinali suole
                numb = PuntalePasso * (lmS + 20) * fe_atf_numB(0)

                RIS_LunFondAcc_atf += numb
                RIS_PesFondAcc_atf += numb * PAreaF * 0.00785
            End If

            If fe_atf_numB(1) > 0 AndAlso fe_atf_pasS(1) > 0 AndAlso fe_atf_diam(1) > 0 Then
                Dim laD, lsD, ldD, lmD, PAreaF, PuntalePasso, numb As Double

                ' Same count for the other side, measured from cp2 point 2 toward point 0, with
                ' the height interpolated from point 2 toward point 3.
                laD = cp2_cx(2, 0) - cp2_cx(0, 0)
                lsD = cp2_cz(1, 0) - cp2_cz(2, 0)
                ldD = cp2_cz(1, 0) - (cp2_cz(2, 0) + (cp2_cz(3, 0) - cp2_cz(2, 0)) * laD / lu)
                lmD = 0.5 * (lsD + ldD)
                PAreaF = Math.PI / 4.0 * fe_atf_diam(1) * fe_atf_diam(1)

                PuntalePasso = (laD / fe_atf_pasS(1))           'barre di armatura longitudinali suole
                numb = PuntalePasso * (lmD + 20) * fe_atf_numB(1)

                RIS_LunFondAcc_atf += numb
                RIS_PesFondAcc_atf += numb * PAreaF * 0.00785
            End If
            RIS_LunFondAcc_atf /= 100.0
        End If

        'Armatura soletta fusto
        If fe_stf_si = True Then

            Dim hcons As Double
            hcons = 0
            ' Stirrup tracts are stacked upward from the stem foot. hcons starts at minus the
            ' depth of the last concio and grows by the height of each earlier tract.
            hcons = -ESG1_elev_conc_h(ESG1_elev_conc_num - 1)

            Dim dS, dA, dB, dAf, hE As Double
            Dim PunNodoF, nts As Integer

            For q As Integer = 0 To fe_stf_numTratti - 1
                If q > 0 Then
                    hcons += fe_stf_altTratti(q - 1)
                End If

                If fe_stf_pasS_T(q) > 0 Then
                    ' Stirrups per tract = CInt(height / spacing), centred so the leftover is
                    ' split between both ends. Example: height 100, spacing 30 gives 3 stirrups at
                    ' 20, 50 and 80 from the tract start.
                    nts = CInt(fe_stf_altTratti(q) / fe_stf_pasS_T(q))
                    dAf = ((fe_stf_altTratti(q) - (nts - 1) * fe_stf_pasS_T(q)) / 2)
                Else
                    nts = 0 : dAf = 0
                End If

                For si As Integer = 0 To nts - 1
                    hE = hcons + dAf + fe_stf_pasS_T(q) * si
                    ' The cross-section at each stirrup level is rebuilt into se2_nro. Levels
                    ' outside every concio, or whose section cannot be built, are skipped.
                    PunNodoF = co3_concio_da_z_(hE, 0)
                    If PunNodoF >= 0 Then
                        Dim ycon2, ycon1 As Double
                        co3_estremi_z(PunNodoF, ycon2, ycon1)
                        Dim pSup, pInf As Integer
                        pSup = ESG1_elev_punSez_sup(PunNodoF)
                        pInf = ESG1_elev_punSez_inf(PunNodoF)
                        If se3_calcola_sezione_intermedia_(se2_nro, hE, pSup, ycon2, pInf, ycon1) = False Then Continue For

                        ' Stirrup length follows the section shape. For the T shapes it is (2·dS +
                        ' dA + 24 + 2·dB) / 2, and for a rectangle it is dS + 30, with every
                        ' dimension reduced by twice the cover cp1_Cprf.
                        If se2_tipo(se2_nro) = FormaSezione.T_Doppia_Simmetrica Then
                            dS = se3_qs_tdosi_a_(se2_nro, 0) - 2 * cp1_Cprf
                            dA = se3_qs_tdosi_f_(se2_nro, 0) - 2 * cp1_Cprf
                            dB = se3_qs_tdosi_b_(se2_nro, 0) - 2 * cp1_Cprf
                            LungFerro = (dS * 2 + dA + 12 + 12 + dB * 2) * 0.5

                        ElseIf se2_tipo(se2_nro) = FormaSezione.T_Simmetrica Then
                            dS = se3_qs_tsi_c_(se2_nro, 0) - 2 * cp1_Cprf
                            dA = se3_qs_tsi_d_(se2_nro, 0) - 2 * cp1_Cprf
                            dB = se3_qs_tsi_a_(se2_nro, 0) - 2 * cp1_Cprf
                            LungFerro = (dS * 2 + dA + 12 + 12 + dB * 2) * 0.5

                        ElseIf se2_tipo(se2_nro) = FormaSezione.T_Rovescia_Simmetrica Then
                            dS = se3_qs_trosi_c_(se2_nro, 0) - 2 * cp1_Cprf
                            dA = se3_qs_trosi_d_(se2_nro, 0) - 2 * cp1_Cprf
                            dB = se3_qs_trosi_a_(se2_nro, 0) - 2 * cp1_Cprf
                            LungFerro = (dS * 2 + dA + 12 + 12 + dB * 2) * 0.5

                        ElseIf se2_tipo(se2_nro) = FormaSezione.Rettangolare Then
                            dS = se3_qs_rett_a_(se2_nro, 0) - 2 * cp1_Cprf
                            LungFerro = dS + 15 + 15
                        End If

                        ' Multiplied by the bars per stirrup row of the tract before the length
                        ' and weight are added.
                        LungFerro *= fe_stf_numB_T(q)
                        RIS_LunFustoAcc_stf += LungFerro
                        AreaFerro = fe_stf_diam_T(q) * fe_stf_diam_T(q) * Math.PI / 4.0
                        RIS_PesFustoAcc_stf += LungFerro * AreaFerro * 0.00785
                    End If

                Next
            Next

            RIS_LunFustoAcc_stf /= 100.0

        End If

        ' Partial totals are rounded to 0.1 before they are summed, so each total equals the sum
        ' of its displayed parts.
        RIS_PesFondazAcc = Math.Round(RIS_PesFondazAcc, 1)
        RIS_LunFondazAcc = Math.Round(RIS_LunFondazAcc, 1)
        RIS_PesFustoAcc = Math.Round(RIS_PesFustoAcc, 1)
        RIS_LunFustoAcc = Math.Round(RIS_LunFustoAcc, 1)
        RIS_PesFustoAcc_trv = Math.Round(RIS_PesFustoAcc_trv, 1)
        RIS_LunFustoAcc_trv = Math.Round(RIS_LunFustoAcc_trv, 1)
        RIS_PesFustoAcc_stf = Math.Round(RIS_PesFustoAcc_stf, 1)
        RIS_LunFustoAcc_stf = Math.Round(RIS_LunFustoAcc_stf, 1)
        RIS_PesFondAcc_atf = Math.Round(RIS_PesFondAcc_atf, 1)
        RIS_LunFondAcc_atf = Math.Round(RIS_LunFondAcc_atf, 1)
        RIS_PesTotaleAcc_l = RIS_PesFondazAcc + RIS_PesFustoAcc
        RIS_LunTotaleAcc_l = RIS_LunFondazAcc + RIS_LunFustoAcc
        RIS_PesTotaleAcc_t = RIS_PesFustoAcc_stf + RIS_PesFustoAcc_trv + RIS_PesFondAcc_atf
        RIS_LunTotaleAcc_t = RIS_LunFustoAcc_stf + RIS_LunFustoAcc_trv + RIS_LunFondAcc_atf
        RIS_PesTotaleAcc = RIS_PesTotaleAcc_l + RIS_PesTotaleAcc_t
        RIS_LunTotaleAcc = RIS_LunTotaleAcc_l + RIS_LunTotaleAcc_t

        ' Steel cost = unit cost × total steel weight. The wall cost adds the concrete cost set by
        ' fe3_InserisciPesoProprio.
        RIS_C_t_acc = RIS_C_u_acc * RIS_PesTotaleAcc
        RIS_C_muro = RIS_C_t_acc + RIS_C_t_cls

    End Sub

    ''' <summary>
    ''' Foundation resultants for case PunCas, summed over the Winkler spring nodes passed in: total
    ''' vertical and horizontal reaction and their lines of action. ritorno is not changed.
    ''' </summary>
    Public Sub fe3_CalcolaReazioniVincolari(ByVal PunCas As Integer, ByVal nfond As Integer, ByVal pfond() As Integer, ByRef ritorno As Integer)

        Dim jfond As Integer
        Dim Ym, Xm As Double

        Xm = 0
        Ym = 0

        Dim reaz(3) As Double
        RIS_ReazVert_F(PunCas) = 0
        RIS_ReazOriz_F(PunCas) = 0

        For jfond = 0 To nfond - 1
            ' reaz(1), reaz(2) and reaz(3) are read as nodal moment, vertical and horizontal
            ' reaction; reaz(0) is not used here.
            f2d.fem_reazioni(reaz, pfond(jfond), 1)
            RIS_ReazVert_F(PunCas) += reaz(2)
            RIS_ReazOriz_F(PunCas) += reaz(3)
            ' Xm and Ym add each node's moment plus force × coordinate, so dividing by the
            ' resultant gives its position. Example: vertical reactions 10 at x 0 and 30 at x 100
            ' with no moments give 3000 / 40 = 75.
            Xm += reaz(1) + reaz(2) * f2d.fem_nod(pfond(jfond), 0)
            Ym += reaz(1) + reaz(3) * f2d.fem_nod(pfond(jfond), 1)
        Next

        ' When the resultant is below 1e-6 the division is skipped and the position is reported as
        ' 0.
        If Math.Abs(RIS_ReazVert_F(PunCas)) < 0.000001 Then 'TOL
            RIS_ReazVert_X(PunCas) = 0
        Else
            RIS_ReazVert_X(PunCas) = Xm / RIS_ReazVert_F(PunCas)
        End If

        If Math.Abs(RIS_ReazOriz_F(PunCas)) < 0.000001 Then 'TOL
            RIS_ReazOriz_Y(PunCas) = 0
        Else
            RIS_ReazOriz_Y(PunCas) = Ym / RIS_ReazOriz_F(PunCas)
        End If

    End Sub

    ''' <summary>
    ''' Reaction at the node of external constraint ivin: horizontal component reaz(3) and moment
    ''' reaz(1), rounded to 0.1. ritorno is not changed.
    ''' </summary>
    Public Sub fe3_CalcolaReazioneVincolo(ByVal PunCas As Integer, ByVal ivin As Integer, ByRef ritorno As Integer)

        Dim reaz(3) As Double
        RIS_Vin_reaz_h(ivin, PunCas) = 0
        RIS_Vin_reaz_m(ivin, PunCas) = 0

        f2d.fem_reazioni(reaz, FEM_pVin(ivin), 1)

        RIS_Vin_reaz_h(ivin, PunCas) = Math.Round(reaz(3), 1)
        RIS_Vin_reaz_m(ivin, PunCas) = Math.Round(reaz(1), 1)

    End Sub

    ''' <summary>
    ''' Tie-rod axial force. The reaction at the rod's far node, as vector (horizontal, vertical),
    ''' is projected on the unit x vector rotated by minus the inclination in degrees. Example:
    ''' inclination 0 gives the horizontal reaction.
    ''' </summary>
    Public Sub fe3_CalcolaReazioneTirante(ByVal ic As Integer, ByVal itir As Integer, ByVal ritorno As Integer)

        Dim reaz(3) As Double
        f2d.fem_reazioni(reaz, FEM_pTi2(itir), 1)
        Dim verso As New G2dVettore(reaz(3), reaz(2))

        Dim v1 As New G2dVettore(1, 0)
        v1.Ruota(-ESG1_tirt_incl(itir) * Math.PI / 180)

        RIS_Tir_nor(itir, ic) = Math.Round(verso * v1, 1)

    End Sub

    ''' <summary>
    ''' Pile forces for case ic. The pile axis is rebuilt from the foundation geometry, and the pile
    ''' node reaction is split into axial force N, transverse force T and moment M.
    ''' </summary>
    Public Sub fe3_CalcolaReazionePalo(ByVal ic As Integer, ByVal ipal As Integer, ByVal ritorno As Integer)

        Dim p0 As New G2dPunto(0, 0)
        Dim p1 As G2dPunto
        Dim ri() As Double
        Dim vp, vl, l0 As G2dVettore

        ' The pile head lies on the vertical through cp2 point 3's x plus the pile offset,
        ' intersected with the foundation line through points 3 and 2.
        p0.x = cp2_cx(3, 0) + ESG1_pali_dst_F(ipal)

        Dim pf0 As New G2dPunto(cp2_cx(3, 0), cp2_cz(3, 0))
        Dim pf1 As New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0))
        Dim vf As New G2dVettore(pf0, pf1)

        Dim vs As New G2dVettore(0, 1)

        G2d.IntersecaRette(p0, vs, pf0, vf, p0)
        p1 = New G2dPunto
        p1 = p0.Traslato(0, -ESG1_pali_lung(ipal))

        vl = New G2dVettore(p0, p1)
        ' The axis runs down from the head by the pile length, turned by minus the inclination, so
        ' the unit vector below follows the real pile direction.
        vl.Ruota(-ESG1_pali_incl(ipal) * Math.PI / 180)

        p1 = p0.Traslato(vl)

        ReDim ri(3)
        f2d.fem_reazioni(ri, FEM_pPal(ipal), 1)

        l0 = New G2dVettore(ri(3), ri(2))
        vp = New G2dVettore(p0, p1)

        vp.Versore()
        ' N is minus the projection of the reaction on the unit axis. T is its projection on the
        ' axis turned 90°, and M is minus the rotational reaction.
        RIS_Pal_N(ipal, ic) = -vp * l0

        vp.Ruota90a()
        RIS_Pal_T(ipal, ic) = vp * l0

        RIS_Pal_M(ipal, ic) = -ri(1)

    End Sub

    ''' <summary>
    ''' Removes repeated check sections: neighbours with the same quota whose moment, shear and
    ''' axial force (plus pressure for the foundation) differ by at most 0.1 in every case. Scans
    ''' from the end toward index 1. ritorno is always 1.
    ''' </summary>
    Public Sub fe3_EliminaSezioniInutili(ByRef ritorno As Integer)

        Dim quanti As Integer
        ritorno = 1

        quanti = RIS_num_elv - 1
        For i1 As Integer = quanti To 1 Step -1
riprova_fusto:
            ' After a removal the same index is tested again, because the next section has shifted
            ' into it.
            If RIS_quo_elv(i1) = RIS_quo_elv(i1 - 1) Then
                ' quanti is reused as a flag: it stays 1 only when every compared result of every
                ' case agrees within 0.1.
                quanti = 1
                For j1 As Integer = 0 To CAS1_num - 1
                    If Math.Abs(RIS_sol_elv_Mom(i1, j1) - RIS_sol_elv_Mom(i1 - 1, j1)) > 0.1 Then
                        quanti = 0 : Exit For
                    End If
                    If Math.Abs(RIS_sol_elv_Tag(i1, j1) - RIS_sol_elv_Tag(i1 - 1, j1)) > 0.1 Then
                        quanti = 0 : Exit For
                    End If
                    If Math.Abs(RIS_sol_elv_Nor(i1, j1) - RIS_sol_elv_Nor(i1 - 1, j1)) > 0.1 Then
                        quanti = 0 : Exit For
                    End If
                Next
                If quanti = 1 Then
                    fer_EliminaSezioneFusto(i1)
                    GoTo riprova_fusto
                End If
            End If
        Next


        ' Foundation sections are compared the same way, with soil pressure as a fourth result.
        quanti = RIS_num_fnd
        For imc As Integer = quanti - 1 To 1 Step -1
riprova_fondazione:
            If RIS_quo_fnd(imc) = RIS_quo_fnd(imc - 1) Then
                quanti = 1
                For j2 As Integer = 0 To CAS1_num - 1
                    If Math.Abs(RIS_sol_fnd_Mom(imc, j2) - RIS_sol_fnd_Mom(imc - 1, j2)) > 0.1 Then
                        quanti = 0 : Exit For
                    End If
                    If Math.Abs(RIS_sol_fnd_Tag(imc, j2) - RIS_sol_fnd_Tag(imc - 1, j2)) > 0.1 Then
                        quanti = 0 : Exit For
                    End If
                    If Math.Abs(RIS_sol_fnd_Nor(imc, j2) - RIS_sol_fnd_Nor(imc - 1, j2)) > 0.1 Then
                        quanti = 0 : Exit For
                    End If
                    If Math.Abs(RIS_sol_fnd_Pre(imc, j2) - RIS_sol_fnd_Pre(imc - 1, j2)) > 0.1 Then
                        quanti = 0 : Exit For
                    End If
                Next
                If quanti = 1 Then
                    fer_EliminaSezioneFondazione(imc)
                    GoTo riprova_fondazione
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Shifts every per-section stem result one slot down from PunSez and reduces the count by one.
    ''' A new stem result array has to be added here, or it falls out of step with RIS_quo_elv.
    ''' </summary>
    Public Sub fer_EliminaSezioneFusto(ByVal PunSez As Integer)

        For i As Integer = PunSez To RIS_num_elv - 2
            RIS_quo_elv(i) = RIS_quo_elv(i + 1)
            RIS_sol_elv_PDo(i) = RIS_sol_elv_PDo(i + 1)
            For j As Integer = 0 To CAS1_num - 1
                RIS_sol_elv_Mom(i, j) = RIS_sol_elv_Mom(i + 1, j)
                RIS_sol_elv_Tag(i, j) = RIS_sol_elv_Tag(i + 1, j)
                RIS_sol_elv_Nor(i, j) = RIS_sol_elv_Nor(i + 1, j)
                RIS_sol_elv_SMomResPos(i, j) = RIS_sol_elv_SMomResPos(i + 1, j)
                RIS_sol_elv_SMomResNeg(i, j) = RIS_sol_elv_SMomResNeg(i + 1, j)
                RIS_sol_elv_S_Mom_fs(i, j) = RIS_sol_elv_S_Mom_fs(i + 1, j)
                RIS_sol_elv_S_Tag_fs(i, j) = RIS_sol_elv_S_Tag_fs(i + 1, j)
                RIS_sol_elv_STagRes(i, j) = RIS_sol_elv_STagRes(i + 1, j)
                RIS_sol_elv_STagVrcd(i, j) = RIS_sol_elv_STagVrcd(i + 1, j)
                RIS_sol_elv_STagVrsd(i, j) = RIS_sol_elv_STagVrsd(i + 1, j)
                RIS_sol_elv_STagInVrdi(i, j) = RIS_sol_elv_STagInVrdi(i + 1, j)
                RIS_sol_elv_S_TagIn_fs(i, j) = RIS_sol_elv_S_TagIn_fs(i + 1, j)
                RIS_sol_elv_TensClsMax(i, j) = RIS_sol_elv_TensClsMax(i + 1, j)
                RIS_sol_elv_TensCls_fs(i, j) = RIS_sol_elv_TensCls_fs(i + 1, j)
                RIS_sol_elv_TensAccMax(i, j) = RIS_sol_elv_TensAccMax(i + 1, j)
                RIS_sol_elv_TensAcc_fs(i, j) = RIS_sol_elv_TensAcc_fs(i + 1, j)
                RIS_sol_elv_Tens_AF_val(i, j) = RIS_sol_elv_Tens_AF_val(i + 1, j)
                RIS_sol_elv_Tens_AF_fs(i, j) = RIS_sol_elv_Tens_AF_fs(i + 1, j)
                RIS_sol_Ali_Ma_est(i, j) = RIS_sol_Ali_Ma_est(i + 1, j)
                RIS_sol_Ali_Ma_int(i, j) = RIS_sol_Ali_Ma_int(i + 1, j)
                RIS_sol_Ali_Mr_est(i, j) = RIS_sol_Ali_Mr_est(i + 1, j)
                RIS_sol_Ali_Mr_int(i, j) = RIS_sol_Ali_Mr_int(i + 1, j)
                RIS_sol_Ali_Mom_FS(i, j) = RIS_sol_Ali_Mom_FS(i + 1, j)
                RIS_sol_Ali_fv_ric(i, j) = RIS_sol_Ali_fv_ric(i + 1, j)
                RIS_sol_Ali_fm_ric(i, j) = RIS_sol_Ali_fm_ric(i + 1, j)
                RIS_sol_Ali_Tag_FS(i, j) = RIS_sol_Ali_Tag_FS(i + 1, j)
                RIS_sol_Ali_Tag_res(i, j) = RIS_sol_Ali_Tag_res(i + 1, j)
                RIS_sol_Ali_Tag_ag(i, j) = RIS_sol_Ali_Tag_ag(i + 1, j)
                RIS_sol_Ali_TensClsMax(i, j) = RIS_sol_Ali_TensClsMax(i + 1, j)
                RIS_sol_Ali_TensCls_fs(i, j) = RIS_sol_Ali_TensCls_fs(i + 1, j)
                RIS_sol_Ali_TensAccMax(i, j) = RIS_sol_Ali_TensAccMax(i + 1, j)
                RIS_sol_Ali_TensAcc_fs(i, j) = RIS_sol_Ali_TensAcc_fs(i + 1, j)
                RIS_sol_Ali_Tens_AF_val(i, j) = RIS_sol_Ali_Tens_AF_val(i + 1, j)
                RIS_sol_Ali_Tens_AF_fs(i, j) = RIS_sol_Ali_Tens_AF_fs(i + 1, j)
            Next
        Next
        RIS_num_elv = RIS_num_elv - 1

    End Sub

    ''' <summary>
    ''' Same shift for the foundation arrays. A new foundation result array has to be added here, or
    ''' it loses alignment with RIS_quo_fnd.
    ''' </summary>
    Public Sub fer_EliminaSezioneFondazione(ByVal PunSez As Integer)

        For i As Integer = PunSez To RIS_num_fnd - 2
            RIS_quo_fnd(i) = RIS_quo_fnd(i + 1)
            RIS_sol_fnd_PDo(i) = RIS_sol_fnd_PDo(i + 1)
            For j As Integer = 0 To CAS1_num - 1
                RIS_sol_fnd_Mom(i, j) = RIS_sol_fnd_Mom(i + 1, j)
                RIS_sol_fnd_Tag(i, j) = RIS_sol_fnd_Tag(i + 1, j)
                RIS_sol_fnd_Nor(i, j) = RIS_sol_fnd_Nor(i + 1, j)
                RIS_sol_fnd_Pre(i, j) = RIS_sol_fnd_Pre(i + 1, j)
                RIS_sol_fnd_SottPre(i, j) = RIS_sol_fnd_SottPre(i + 1, j)
                RIS_sol_fnd_SMomResPos(i, j) = RIS_sol_fnd_SMomResPos(i + 1, j)
                RIS_sol_fnd_SMomResNeg(i, j) = RIS_sol_fnd_SMomResNeg(i + 1, j)
                RIS_sol_fnd_S_Mom_fs(i, j) = RIS_sol_fnd_S_Mom_fs(i + 1, j)
                RIS_sol_fnd_STagRes(i, j) = RIS_sol_fnd_STagRes(i + 1, j)
                RIS_sol_fnd_S_Tag_fs(i, j) = RIS_sol_fnd_S_Tag_fs(i + 1, j)
                RIS_sol_fnd_TensClsMax(i, j) = RIS_sol_fnd_TensClsMax(i + 1, j)
                RIS_sol_fnd_TensCls_fs(i, j) = RIS_sol_fnd_TensCls_fs(i + 1, j)
                RIS_sol_fnd_TensAccMax(i, j) = RIS_sol_fnd_TensAccMax(i + 1, j)
                RIS_sol_fnd_TensAcc_fs(i, j) = RIS_sol_fnd_TensAcc_fs(i + 1, j)
                RIS_sol_fnd_Tens_AF_val(i, j) = RIS_sol_fnd_Tens_AF_val(i + 1, j)
                RIS_sol_fnd_Tens_AF_fs(i, j) = RIS_sol_fnd_Tens_AF_fs(i + 1, j)
            Next
        Next
        RIS_num_fnd = RIS_num_fnd - 1

    End Sub

    ''' <summary>
    ''' Builds the check-section lists from the elements. Stem sections come from element end
    ''' heights and foundation sections from end x values. PDo records which end of an element each
    ''' entry came from, so that results are later read on that element.
    ''' </summary>
    Public Sub fe3_AssegnaSezioniVerifica(ByRef ritorno As Integer)

        Dim stringa As String = ""
        RIS_num_elv = 0
        RIS_num_fnd = 0
        For k As Integer = 1 To f2d.fem_nast
            MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoAst(k), "tipo", stringa, "=")
            ' Each stem element adds both ends, so a shared node appears twice, once per element.
            ' PDo is 1 for the end with the higher y and 0 for the other.
            If stringa = "concio" Or stringa = "GiunzioneFustoFondaz" Then
                RIS_num_elv = RIS_num_elv + 1
                RIS_quo_elv(RIS_num_elv - 1) = f2d.fem_nod(f2d.fem_ast(k, 0), 1)
                RIS_num_elv = RIS_num_elv + 1
                RIS_quo_elv(RIS_num_elv - 1) = f2d.fem_nod(f2d.fem_ast(k, 1), 1)
                If f2d.fem_nod(f2d.fem_ast(k, 0), 1) > f2d.fem_nod(f2d.fem_ast(k, 1), 1) Then
                    RIS_sol_elv_PDo(RIS_num_elv - 2) = 1
                    RIS_sol_elv_PDo(RIS_num_elv - 1) = 0
                Else
                    RIS_sol_elv_PDo(RIS_num_elv - 2) = 0
                    RIS_sol_elv_PDo(RIS_num_elv - 1) = 1
                End If
            ElseIf stringa = "fondaz" Or stringa = "GiunzioneFondazFusto" Then
                ' The foundation list is capped: when two more entries would reach 250, the user
                ' is warned and ritorno becomes 0.
                If RIS_num_fnd + 2 >= 250 Then
                    MsgBox("E' stato raggiunto il numero massimo di nodi in fondazione.", MsgBoxStyle.Exclamation)
                    g_fp.lb_aspetta.Visible = False
                    ritorno = 0 : Exit Sub
                End If
                RIS_num_fnd = RIS_num_fnd + 1
                ' Foundation entries use x. PDo is 1 for the element's first node and 0 for its
                ' second. They stay in element order, which fe3_InserisciAste builds by increasing
                ' x.
                RIS_quo_fnd(RIS_num_fnd - 1) = f2d.fem_nod(f2d.fem_ast(k, 0), 0)
                RIS_sol_fnd_PDo(RIS_num_fnd - 1) = 1
                RIS_num_fnd = RIS_num_fnd + 1
                RIS_quo_fnd(RIS_num_fnd - 1) = f2d.fem_nod(f2d.fem_ast(k, 1), 0)
                RIS_sol_fnd_PDo(RIS_num_fnd - 1) = 0
            End If
        Next

        Dim nscambi As Integer
        ' Exchange sort by decreasing y, from the top down. For equal quotas, PDo 0 comes before
        ' PDo 1. Example: (−50,1), (−50,0), (0,1) becomes (0,1), (−50,0), (−50,1).
        For i As Integer = 0 To RIS_num_elv - 2
            For j As Integer = i + 1 To RIS_num_elv - 1
                nscambi = 0
                If Math.Abs(RIS_quo_elv(i) - RIS_quo_elv(j)) < 0.000001 Then 'TOL
                    If RIS_sol_elv_PDo(i) = 1 And RIS_sol_elv_PDo(j) = 0 Then
                        nscambi = 1
                    End If
                ElseIf RIS_quo_elv(i) < RIS_quo_elv(j) Then
                    nscambi = 1
                End If
                If nscambi = 1 Then
                    Gen.Scambia(RIS_quo_elv(i), RIS_quo_elv(j))
                    Gen.Scambia(RIS_sol_elv_PDo(i), RIS_sol_elv_PDo(j))
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Stores results for case PunCas. For stem and foundation sections it computes forces,
    ''' serviceability stresses and crack ratios, ULS moment and shear resistances and safety
    ''' factors. It then stores nodal displacements. It relies on the current f2d solution and
    ''' refills m_pfd for each section.
    ''' </summary>
    Private Sub fe3_memorizzarisultati(ByVal PunCas As Integer, ByVal TagliRaccordati As Boolean, ByRef ritorno As Integer)

        Dim Mom, Tag, Nor As Double
        Dim jf As Integer
        Dim IPC, hcon, mema As Double
        Dim pc1, pc2 As Double

        ' The loop ends at RIS_num_elv − 2, so the last stem entry gets no results here.
        For i1 As Integer = 0 To RIS_num_elv - 2 'solo fusto
            ' Global option 28 selects the component conversion done in
            ' fe3_SollecitazioniFustoDaQuota.
            fe3_SollecitazioniFustoDaQuota(RIS_quo_elv(i1), RIS_sol_elv_PDo(i1), IIf(g_dp.ParGlo(0).ParBoolean(28) = True, 1, 0), _
                                          Mom, Tag, Nor, _
                                          ritorno) : If ritorno = 0 Then Exit Sub

            RIS_sol_elv_Mom(i1, PunCas) = Math.Round(Mom, 5)
            RIS_sol_elv_Tag(i1, PunCas) = Math.Round(Tag, 5)
            RIS_sol_elv_Nor(i1, PunCas) = Math.Round(Nor, 5)

            'spostamenti, calcolo stato deformativo della sezione
            ModuloCalcolo.prepara_pfd_fusto(RIS_quo_elv(i1), PunCas, m_pfd, m_pmat)
            Dim ss, scz As Double
            ss = 0.0
            scz = 0.0
            ' On a section-solver error, concrete stress is set to +∞ and steel stress to 0, so
            ' the concrete ratio below becomes limit/∞ = 0.
            m_pfd.Ec2_calcolodeformazioni(1)
            If m_pfd.errore_ec2 <> 0 Then
                ss = Double.PositiveInfinity
                scz = 0.0
            Else
                ' Masonry stems store the minimum and maximum contour stresses. Reinforced
                ' concrete stores the minimum contour stress for concrete and the largest bar
                ' stress for steel. All values are absolute.
                If ESG1_tipo = Tipo_Muro.a_muratura Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    ss = Math.Abs(m_pfd.Utl_SigmaMinContorno_(0, 0))
                    scz = Math.Abs(m_pfd.Utl_SigmaMaxContorno_(0, 0))
                Else
                    ss = Math.Abs(m_pfd.Utl_SigmaMinContorno_(0, 0))
                    scz = Math.Abs(m_pfd.utl_sigmaMaxFerModulo_(0))
                End If

            End If

            RIS_sol_elv_TensAccMax(i1, PunCas) = scz
            RIS_sol_elv_TensClsMax(i1, PunCas) = ss

            If ESG1_tipo = Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                RIS_sol_elv_Tens_AF_val(i1, PunCas) = 0
                RIS_sol_elv_TensAcc_fs(i1, PunCas) = 0.0
                RIS_sol_elv_TensCls_fs(i1, PunCas) = 0.0
                RIS_sol_elv_Tens_AF_fs(i1, PunCas) = 0.0

            Else
                Dim Asm As Double = 0
                Dim Ypm As Double = 0
                Dim apert_fess As Double = 0

                ' Crack width is Asm × Ypm × 1.7 when the cracking routine succeeds; otherwise it
                ' stays 0.
                If MideVan.EstPCalSez.NTC08Fessurazione(m_pfd, m_pmat, Asm, Ypm) = True Then
                    apert_fess = (Asm * Ypm * 1.7)
                End If
                RIS_sol_elv_Tens_AF_val(i1, PunCas) = apert_fess

                'Verifiche a SLE
                Select Case CAS1_tipo(PunCas)
                    Case tipo_cas.Caratteristica
                        RIS_sol_elv_TensAcc_fs(i1, PunCas) = ModuloCalcolo.limite_tens_acc(PunCas, m_pmat.m82_fyk_()) / RIS_sol_elv_TensAccMax(i1, PunCas)
                        RIS_sol_elv_TensCls_fs(i1, PunCas) = ModuloCalcolo.limite_tens_cls(PunCas, m_pmat.m82_fck_(-1)) / RIS_sol_elv_TensClsMax(i1, PunCas)
                        RIS_sol_elv_Tens_AF_fs(i1, PunCas) = 100.0

                    Case tipo_cas.Quasi_Perm
                        RIS_sol_elv_TensAcc_fs(i1, PunCas) = 100.0
                        RIS_sol_elv_TensCls_fs(i1, PunCas) = ModuloCalcolo.limite_tens_cls(PunCas, m_pmat.m82_fck_(-1)) / RIS_sol_elv_TensClsMax(i1, PunCas)
                        Dim Wlim As Double = 0
                        If RIS_sol_elv_Mom(i1, PunCas) < 0 Then
                            Wlim = ModuloCalcolo.limite_apertura_fessure(PunCas, 1)
                        Else
                            Wlim = ModuloCalcolo.limite_apertura_fessure(PunCas, 0)
                        End If
                        RIS_sol_elv_Tens_AF_fs(i1, PunCas) = Wlim / RIS_sol_elv_Tens_AF_val(i1, PunCas)

                    Case tipo_cas.Frequente
                        RIS_sol_elv_TensAcc_fs(i1, PunCas) = 100.0
                        RIS_sol_elv_TensCls_fs(i1, PunCas) = 100.0
                        Dim Wlim As Double = 0
                        If RIS_sol_elv_Mom(i1, PunCas) < 0 Then
                            Wlim = ModuloCalcolo.limite_apertura_fessure(PunCas, 1)
                        Else
                            Wlim = ModuloCalcolo.limite_apertura_fessure(PunCas, 0)
                        End If
                        RIS_sol_elv_Tens_AF_fs(i1, PunCas) = Wlim / RIS_sol_elv_Tens_AF_val(i1, PunCas)

                    Case Else
                        RIS_sol_elv_TensAcc_fs(i1, PunCas) = 100.0
                        RIS_sol_elv_TensCls_fs(i1, PunCas) = 100.0
                        RIS_sol_elv_Tens_AF_fs(i1, PunCas) = 100.0

                End Select

            End If

            ' Masonry resistance is a stress, fk divided by the seismic or the ordinary partial
            ' factor. The same value is used for both signs.
            If ESG1_tipo = Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                If NOR_nor = NormativaUsata.EC Then

                    If CAS1_Ssm_SI(PunCas) = True Then
                        RIS_sol_elv_SMomResPos(i1, PunCas) = MAT1_EC_pie_fk / MAT1_EC_pie_gammaMs
                        RIS_sol_elv_SMomResNeg(i1, PunCas) = MAT1_EC_pie_fk / MAT1_EC_pie_gammaMs
                    Else
                        RIS_sol_elv_SMomResPos(i1, PunCas) = MAT1_EC_pie_fk / MAT1_EC_pie_gammaM
                        RIS_sol_elv_SMomResNeg(i1, PunCas) = MAT1_EC_pie_fk / MAT1_EC_pie_gammaM
                    End If

                Else

                    If CAS1_Ssm_SI(PunCas) = True Then
                        RIS_sol_elv_SMomResPos(i1, PunCas) = MAT1_NTC_pie_fk / MAT1_NTC_pie_gammaMs
                        RIS_sol_elv_SMomResNeg(i1, PunCas) = MAT1_NTC_pie_fk / MAT1_NTC_pie_gammaMs
                    Else
                        RIS_sol_elv_SMomResPos(i1, PunCas) = MAT1_NTC_pie_fk / MAT1_NTC_pie_gammaM
                        RIS_sol_elv_SMomResNeg(i1, PunCas) = MAT1_NTC_pie_fk / MAT1_NTC_pie_gammaM
                    End If
                End If
            Else 'CLS ARM
                ' Reinforced concrete: ULS moment resistances for positive (flag 1) and negative
                ' (flag 0) bending, computed on the section in m_pfd under the stored axial force.
                RIS_sol_elv_SMomResPos(i1, PunCas) = Math.Round(p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezQualunqueSLU_(m_pfd, m_pmat, 1, 0, RIS_sol_elv_Nor(i1, PunCas), 0), 1)
                RIS_sol_elv_SMomResNeg(i1, PunCas) = Math.Round(p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezQualunqueSLU_(m_pfd, m_pmat, 0, 0, RIS_sol_elv_Nor(i1, PunCas), 0), 1)
            End If

            ' Rebuilds the geometric section at this quota in se2_nro; a quota outside every
            ' concio uses the last one. pc2 and pc1 receive the concio's end quotas, which the
            ' masonry shear test compares against.
            Dim iconcio As Integer = co3_concio_da_z_(RIS_quo_elv(i1), 0)
            If iconcio = -1 Then iconcio = ESG1_elev_conc_num - 1
            Dim psi As Integer = ESG1_elev_punSez_sup(iconcio)
            Dim pii As Integer = ESG1_elev_punSez_inf(iconcio)
            co3_estremi_z(iconcio, pc2, pc1)
            se3_calcola_sezione_intermedia_(se2_nro, RIS_quo_elv(i1), psi, pc2, pii, pc1)

            If ESG1_tipo = Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                ' Masonry shear resistance starts from m_pfd.arcls_ec2. Where steel-side stress is
                ' not positive (except at index 0), tension gives 0, and compression scales it by
                ' 3(h/2 − e)/h with e = |M/N|, floored at 0. Example: h 50, e 10 gives × 0.9.
                Dim fiper As Double = m_pfd.arcls_ec2

                If RIS_sol_elv_TensAccMax(i1, PunCas) <= 0 AndAlso i1 > 0 Then
                    If RIS_sol_elv_Nor(i1, PunCas) >= 0 Then
                        fiper = 0
                    Else
                        Dim eps_o As Double = Math.Abs(RIS_sol_elv_Mom(i1, PunCas) / RIS_sol_elv_Nor(i1, PunCas))
                        Dim et As Double = m_pfd.utl_altezzaSezione_()
                        fiper *= 3 * (0.5 * et - eps_o) / et
                        fiper = Math.Max(fiper, 0)
                    End If
                End If

                If NOR_nor = NormativaUsata.EC Then
                    Dim mui As Double = MAT1_EC_pie_mui
                    Dim fvk0 As Double = MAT1_EC_pie_fvk0i
                    ' Sections within 1e-6 of a concio end use the "e" parameters; all other
                    ' sections use the "i" ones.
                    If Math.Abs(RIS_quo_elv(i1) - pc2) < 0.000001 OrElse Math.Abs(RIS_quo_elv(i1) - pc1) < 0.000001 Then
                        mui = MAT1_EC_pie_mue : fvk0 = MAT1_EC_pie_fvk0e
                    End If
                    RIS_sol_elv_STagRes(i1, PunCas) = fiper * fvk0
                    ' Compression (N < 0) adds −N × mu to the resistance; tension adds nothing.
                    If RIS_sol_elv_Nor(i1, PunCas) < 0 Then RIS_sol_elv_STagRes(i1, PunCas) -= RIS_sol_elv_Nor(i1, PunCas) * mui
                    If CAS1_Ssm_SI(PunCas) = True Then
                        RIS_sol_elv_STagRes(i1, PunCas) /= (MAT1_EC_pie_gammaMs)
                    Else
                        RIS_sol_elv_STagRes(i1, PunCas) /= (MAT1_EC_pie_gammaM)
                    End If

                Else

                    Dim mui As Double = MAT1_NTC_pie_mui
                    Dim fvk0 As Double = MAT1_NTC_pie_fvk0i
                    If Math.Abs(RIS_quo_elv(i1) - pc2) < 0.000001 OrElse Math.Abs(RIS_quo_elv(i1) - pc1) < 0.000001 Then
                        mui = MAT1_NTC_pie_mue : fvk0 = MAT1_NTC_pie_fvk0e
                    End If
                    RIS_sol_elv_STagRes(i1, PunCas) = fiper * fvk0
                    If RIS_sol_elv_Nor(i1, PunCas) < 0 Then RIS_sol_elv_STagRes(i1, PunCas) -= RIS_sol_elv_Nor(i1, PunCas) * mui
                    If CAS1_Ssm_SI(PunCas) = True Then
                        RIS_sol_elv_STagRes(i1, PunCas) /= (MAT1_NTC_pie_gammaMs)
                    Else
                        RIS_sol_elv_STagRes(i1, PunCas) /= (MAT1_NTC_pie_gammaM)
                    End If
                End If

                RIS_sol_elv_STagVrcd(i1, PunCas) = 0
                RIS_sol_elv_STagVrsd(i1, PunCas) = 0
            Else
                ' braw is the shear width between the cover lines. d is the section height minus
                ' the cover.
                Dim braw As Double = se3_taglio_bw_(se2_nro, se2_ymin(se2_nro, 0) + cp1_Cprf, se2_ymax(se2_nro, 0) - cp1_Cprf)
                Dim d As Double = m_pfd.utl_altezzaSezione_() - cp1_Cprf

                ' Without stirrups, or in a tract with incomplete stirrup data, the resistance is
                ' the one without shear reinforcement. It uses the tension-bar area for the sign
                ' of the current moment.
                If fe_stf_si = False Then      'Ferro normale
                    Dim Asl As Double = ModuloCalcolo.area_armatura_long_taglio(m_pfd, RIS_sol_elv_Mom(i1, PunCas))
                    If NOR_nor = NormativaUsata.EC Then
                        RIS_sol_elv_STagRes(i1, PunCas) = NorEC2p1v2010.SluTagNoArmVrdc(MAT1_EC_cls_fck, MAT1_EC_cls_gammac, Asl, braw, d, 0)
                    Else
                        RIS_sol_elv_STagRes(i1, PunCas) = NorNTC14gen08.SluTagNoArmVrd(MAT1_NTC_cls_fck, MAT1_NTC_cls_gammac, Asl, braw, d, 0)
                    End If
                Else
                    Dim Asw, Mvx As Double
                    Dim IsT As Integer = ModuloCalcolo.TrattoDaQuota_S_(RIS_quo_elv(i1))
                    ' Asw is the area of all legs of one stirrup row, and Mvx is its spacing.
                    If IsT >= 0 AndAlso fe_stf_numB_T(IsT) > 0 AndAlso fe_stf_pasS_T(IsT) > 0 AndAlso fe_stf_diam_T(IsT) > 0 Then
                        Asw = fe_stf_diam_T(IsT) * fe_stf_diam_T(IsT) * Math.PI * 0.25 * fe_stf_numB_T(IsT)
                        Mvx = fe_stf_pasS_T(IsT)

                        If NOR_nor = NormativaUsata.EC Then
                            Dim Vrd, VRds, VRdmax, teta As Double
                            ' Option 23 (EC) or 3 (NTC) selects the routine that also chooses the
                            ' strut angle. Otherwise the angle is 45° and the smaller of the steel
                            ' and concrete-strut resistances is used. Both parts are stored for
                            ' reporting.
                            If g_dp.ParGlo(0).ParBoolean(23) Then   '26/02/2015
                                Vrd = NorEC2p1v2010.SluTagArmVrd(MAT1_EC_cls_fck, MAT1_EC_cls_gammac, MAT1_EC_acc_fyk, MAT1_EC_acc_gammaS, Asw, Mvx, braw, d, 90.0, 0.0, teta, VRds, VRdmax)
                            Else
                                teta = 45
                                VRds = NorEC2p1v2010.SluTagArmVrds(MAT1_EC_cls_fck, MAT1_EC_cls_gammac, MAT1_EC_acc_fyk, MAT1_EC_acc_gammaS, Asw, Mvx, braw, d, 90.0, teta, 0)
                                VRdmax = NorEC2p1v2010.SluTagArmVrdmax(MAT1_EC_cls_fck, MAT1_EC_cls_gammac, MAT1_EC_acc_fyk, MAT1_EC_acc_gammaS, Asw, Mvx, braw, d, 90.0, teta, 0)
                                Vrd = Math.Min(VRds, VRdmax)
                            End If
                            RIS_sol_elv_STagRes(i1, PunCas) = Vrd
                            RIS_sol_elv_STagVrcd(i1, PunCas) = VRdmax
                            RIS_sol_elv_STagVrsd(i1, PunCas) = VRds

                        Else
                            'NTC08 SLU-Tag
                            Dim Vrd, VRds, VRdmax, teta As Double
                            If g_dp.ParGlo(0).ParBoolean(3) Then
                                Vrd = NorNTC14gen08.SluTagArmVrd(MAT1_NTC_cls_fck, MAT1_NTC_cls_gammac, MAT1_NTC_acc_fyk, MAT1_NTC_acc_gammaS, Asw, Mvx, braw, d, 90.0, 0.0, teta, VRds, VRdmax)
                            Else
                                teta = 45
                                VRdmax = NorNTC14gen08.SluTagArmVrcd(MAT1_NTC_cls_fck, MAT1_NTC_cls_gammac, braw, d, 90.0, teta, 0)
                                VRds = NorNTC14gen08.SluTagArmVrsd(MAT1_NTC_acc_fyk, MAT1_NTC_acc_gammaS, Asw, Mvx, d, 90.0, teta)
                                Vrd = Math.Min(VRdmax, VRds)
                            End If
                            RIS_sol_elv_STagRes(i1, PunCas) = Vrd
                            RIS_sol_elv_STagVrcd(i1, PunCas) = VRdmax
                            RIS_sol_elv_STagVrsd(i1, PunCas) = VRds
                        End If

                    Else
                        Dim Asl As Double = ModuloCalcolo.area_armatura_long_taglio(m_pfd, RIS_sol_elv_Mom(i1, PunCas))
                        If NOR_nor = NormativaUsata.EC Then
                            RIS_sol_elv_STagRes(i1, PunCas) = NorEC2p1v2010.SluTagNoArmVrdc(MAT1_EC_cls_fck, MAT1_EC_cls_gammac, Asl, braw, d, 0)
                        Else
                            RIS_sol_elv_STagRes(i1, PunCas) = NorNTC14gen08.SluTagNoArmVrd(MAT1_NTC_cls_fck, MAT1_NTC_cls_gammac, Asl, braw, d, 0)
                        End If
                    End If

                End If
            End If

            ' Masonry factors are resistance stress / maximum concrete stress, and shear
            ' resistance / |T|. A value up to 0.1 in the denominator gives +∞.
            If ESG1_tipo = Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                If Math.Abs(RIS_sol_elv_TensClsMax(i1, PunCas)) <= 0.1 Then
                    RIS_sol_elv_S_Mom_fs(i1, PunCas) = Double.PositiveInfinity
                Else
                    RIS_sol_elv_S_Mom_fs(i1, PunCas) = RIS_sol_elv_SMomResPos(i1, PunCas) / RIS_sol_elv_TensClsMax(i1, PunCas)
                End If
                If Math.Abs(RIS_sol_elv_Tag(i1, PunCas)) <= 0.1 Then
                    RIS_sol_elv_S_Tag_fs(i1, PunCas) = Double.PositiveInfinity
                Else
                    RIS_sol_elv_S_Tag_fs(i1, PunCas) = RIS_sol_elv_STagRes(i1, PunCas) / Math.Abs(RIS_sol_elv_Tag(i1, PunCas))
                End If
            Else
                ' Sign-aware ratio: positive moments use the positive resistance and negative
                ' moments the negative one. |M| ≤ 0.1 gives +∞.
                If Math.Abs(RIS_sol_elv_Mom(i1, PunCas)) <= 0.1 Then
                    RIS_sol_elv_S_Mom_fs(i1, PunCas) = Double.PositiveInfinity
                ElseIf RIS_sol_elv_Mom(i1, PunCas) >= 0 Then
                    RIS_sol_elv_S_Mom_fs(i1, PunCas) = RIS_sol_elv_SMomResPos(i1, PunCas) / RIS_sol_elv_Mom(i1, PunCas)
                Else
                    RIS_sol_elv_S_Mom_fs(i1, PunCas) = RIS_sol_elv_SMomResNeg(i1, PunCas) / RIS_sol_elv_Mom(i1, PunCas)
                End If
                If Math.Abs(RIS_sol_elv_Tag(i1, PunCas)) <= 0.1 Then
                    RIS_sol_elv_S_Tag_fs(i1, PunCas) = Double.PositiveInfinity
                Else
                    RIS_sol_elv_S_Tag_fs(i1, PunCas) = RIS_sol_elv_STagRes(i1, PunCas) / Math.Abs(RIS_sol_elv_Tag(i1, PunCas))
                End If
            End If

            'Per le Visualizzazioni
            Application.DoEvents()

        Next

        ' Foundation sections. The optional dy argument returns the vertical displacement into
        ' IPC.
        For i2 As Integer = 0 To RIS_num_fnd - 1

            'Momento, tagli, normali e spostamento verticale
            fe3_SollecitazioniFondazioneDaQuota(RIS_quo_fnd(i2), RIS_sol_fnd_PDo(i2), _
                                                Mom, Tag, Nor, _
                                                ritorno, 0, IPC) : If ritorno = 0 Then Exit Sub

            RIS_sol_fnd_Mom(i2, PunCas) = Math.Round(Mom, 5)
            RIS_sol_fnd_Tag(i2, PunCas) = Math.Round(Tag, 5)
            RIS_sol_fnd_Nor(i2, PunCas) = Math.Round(Nor, 5)

            'Reazione vincolare
            If IPC > 0 Then IPC = 0 Else IPC = -IPC * FEM_temp_Winkler
            RIS_sol_fnd_Pre(i2, PunCas) = Math.Round(IPC, 5)

            'Memorizzo la sottopressione
            RIS_sol_fnd_SottPre(i2, PunCas) = CalcolaSottoPressione(RIS_quo_fnd(i2), PunCas)

            'spostamenti, calcolo stato deformativo della sezione
            ModuloCalcolo.prepara_pfd_fnd(RIS_quo_fnd(i2), PunCas, m_pfd, m_pmat)
            Dim ss, scz As Double

            ss = 0.0
            scz = 0.0

            m_pfd.Ec2_calcolodeformazioni(1)
            If m_pfd.errore_ec2 <> 0 Then
                ss = Double.PositiveInfinity
                scz = 0.0
            Else
                If ESG1_tipo = Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    ss = Math.Abs(m_pfd.Utl_SigmaMinContorno_(0, 0))
                    scz = Math.Abs(m_pfd.Utl_SigmaMaxContorno_(0, 0))
                Else
                    ss = Math.Abs(m_pfd.Utl_SigmaMinContorno_(0, 0))
                    scz = Math.Abs(m_pfd.utl_sigmaMaxFerModulo_(0))
                End If
            End If

            RIS_sol_fnd_TensAccMax(i2, PunCas) = scz
            RIS_sol_fnd_TensClsMax(i2, PunCas) = ss

            'Calcolo Stato Tensionale della Sezione
            If ESG1_tipo = Tipo_Muro.a_muratura Then
                RIS_sol_fnd_Tens_AF_val(i2, PunCas) = 0
                RIS_sol_fnd_TensAcc_fs(i2, PunCas) = 0.0
                RIS_sol_fnd_TensCls_fs(i2, PunCas) = 0.0
                RIS_sol_fnd_Tens_AF_fs(i2, PunCas) = 0.0
            Else
                Dim Asm As Double = 0
                Dim Ypm As Double = 0
                Dim aper_fess As Double = 0

                If MideVan.EstPCalSez.NTC08Fessurazione(m_pfd, m_pmat, Asm, Ypm) = True Then
                    aper_fess = (Asm * Ypm * 1.7)
                End If
                RIS_sol_fnd_Tens_AF_val(i2, PunCas) = aper_fess

                'Verifiche a SLE
                Select Case CAS1_tipo(PunCas)
                    Case tipo_cas.Caratteristica
                        RIS_sol_fnd_TensAcc_fs(i2, PunCas) = ModuloCalcolo.limite_tens_acc(PunCas, m_pmat.m82_fyk_()) / RIS_sol_fnd_TensAccMax(i2, PunCas)
                        RIS_sol_fnd_TensCls_fs(i2, PunCas) = ModuloCalcolo.limite_tens_cls(PunCas, m_pmat.m82_fck_(-1)) / RIS_sol_fnd_TensClsMax(i2, PunCas)
                        RIS_sol_fnd_Tens_AF_fs(i2, PunCas) = 100.0

                    Case tipo_cas.Quasi_Perm
                        RIS_sol_fnd_TensAcc_fs(i2, PunCas) = 100.0
                        RIS_sol_fnd_TensCls_fs(i2, PunCas) = ModuloCalcolo.limite_tens_cls(PunCas, m_pmat.m82_fck_(-1)) / RIS_sol_fnd_TensClsMax(i2, PunCas)
                        ' Foundation crack limits always use index 2, whatever the sign of the
                        ' moment.
                        Dim Wlim As Double = ModuloCalcolo.limite_apertura_fessure(PunCas, 2)
                        RIS_sol_fnd_Tens_AF_fs(i2, PunCas) = Wlim / RIS_sol_fnd_Tens_AF_val(i2, PunCas)

                    Case tipo_cas.Frequente
                        RIS_sol_fnd_TensAcc_fs(i2, PunCas) = 100.0
                        RIS_sol_fnd_TensCls_fs(i2, PunCas) = 100.0
                        Dim Wlim As Double = ModuloCalcolo.limite_apertura_fessure(PunCas, 2)
                        RIS_sol_fnd_Tens_AF_fs(i2, PunCas) = Wlim / RIS_sol_fnd_Tens_AF_val(i2, PunCas)

                    Case Else
                        RIS_sol_fnd_TensAcc_fs(i2, PunCas) = 100.0
                        RIS_sol_fnd_TensCls_fs(i2, PunCas) = 100.0
                        RIS_sol_fnd_Tens_AF_fs(i2, PunCas) = 100.0

                End Select

            End If

            'Momento Resistente per la Verifica agli SLU
            If ESG1_tipo = Tipo_Muro.a_muratura Then
                If NOR_nor = NormativaUsata.EC Then
                    If CAS1_Ssm_SI(PunCas) = True Then
                        RIS_sol_fnd_SMomResPos(i2, PunCas) = Module1.MAT1_EC_pie_fk_fnd_() / Module1.MAT1_EC_pie_gammaMs_fnd_()
                        RIS_sol_fnd_SMomResNeg(i2, PunCas) = Module1.MAT1_EC_pie_fk_fnd_() / Module1.MAT1_EC_pie_gammaMs_fnd_()
                    Else
                        RIS_sol_fnd_SMomResPos(i2, PunCas) = Module1.MAT1_EC_pie_fk_fnd_() / Module1.MAT1_EC_pie_gammaM_fnd_()
                        RIS_sol_fnd_SMomResNeg(i2, PunCas) = Module1.MAT1_EC_pie_fk_fnd_() / Module1.MAT1_EC_pie_gammaM_fnd_()
                    End If

                Else

                    If CAS1_Ssm_SI(PunCas) = True Then
                        RIS_sol_fnd_SMomResPos(i2, PunCas) = Module1.MAT1_NTC_pie_fk_fnd_() / Module1.MAT1_NTC_pie_gammaMs_fnd_()
                        RIS_sol_fnd_SMomResNeg(i2, PunCas) = Module1.MAT1_NTC_pie_fk_fnd_() / Module1.MAT1_NTC_pie_gammaMs_fnd_()
                    Else
                        RIS_sol_fnd_SMomResPos(i2, PunCas) = Module1.MAT1_NTC_pie_fk_fnd_() / Module1.MAT1_NTC_pie_gammaM_fnd_()
                        RIS_sol_fnd_SMomResNeg(i2, PunCas) = Module1.MAT1_NTC_pie_fk_fnd_() / Module1.MAT1_NTC_pie_gammaM_fnd_()
                    End If
                End If
            Else 'CLS ARM
                RIS_sol_fnd_SMomResPos(i2, PunCas) = Math.Round(p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezQualunqueSLU_(m_pfd, m_pmat, 1, 0, RIS_sol_fnd_Nor(i2, PunCas), 0), 1)
                RIS_sol_fnd_SMomResNeg(i2, PunCas) = Math.Round(p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezQualunqueSLU_(m_pfd, m_pmat, 0, 0, RIS_sol_fnd_Nor(i2, PunCas), 0), 1)
            End If

            'Coeff. di sicurezza
            If ESG1_tipo = Tipo_Muro.a_muratura Then
                If Math.Abs(RIS_sol_fnd_TensClsMax(i2, PunCas)) <= 0.1 Then
                    RIS_sol_fnd_S_Mom_fs(i2, PunCas) = Double.PositiveInfinity
                Else
                    RIS_sol_fnd_S_Mom_fs(i2, PunCas) = RIS_sol_fnd_SMomResPos(i2, PunCas) / RIS_sol_fnd_TensClsMax(i2, PunCas)
                End If

            Else
                If Math.Abs(RIS_sol_fnd_Mom(i2, PunCas)) <= 0.1 Then
                    RIS_sol_fnd_S_Mom_fs(i2, PunCas) = Double.PositiveInfinity
                ElseIf RIS_sol_fnd_Mom(i2, PunCas) >= 0 Then
                    RIS_sol_fnd_S_Mom_fs(i2, PunCas) = RIS_sol_fnd_SMomResPos(i2, PunCas) / RIS_sol_fnd_Mom(i2, PunCas)
                Else
                    RIS_sol_fnd_S_Mom_fs(i2, PunCas) = RIS_sol_fnd_SMomResNeg(i2, PunCas) / RIS_sol_fnd_Mom(i2, PunCas)
                End If

            End If

            'Per le Visualizzazioni
            Application.DoEvents()

        Next

        ' Each shear is corrected by the soil pressure over half the distance to each neighbour:
        ' added for the left half and subtracted for the right. Example: sections at x 0, 20, 40
        ' with pressure 0.5 and width 100 give −500, 0 and +500.
        If TagliRaccordati = True Then
            'per il taglio subisce alcune modifiche
            For i2 As Integer = 0 To RIS_num_fnd - 1

                mema = RIS_sol_fnd_Pre(i2, PunCas)
                If i2 > 0 Then
                    hcon = (RIS_quo_fnd(i2) - RIS_quo_fnd(i2 - 1)) / 2
                Else
                    hcon = 0
                End If
                RIS_sol_fnd_Tag(i2, PunCas) += hcon * mema * ESG1_intmod_val

                If i2 < RIS_num_fnd - 1 Then
                    hcon = (RIS_quo_fnd(i2 + 1) - RIS_quo_fnd(i2)) / 2
                Else
                    hcon = 0
                End If
                RIS_sol_fnd_Tag(i2, PunCas) -= hcon * mema * ESG1_intmod_val

            Next
        End If

        For i2 As Integer = 0 To RIS_num_fnd - 1
            ModuloCalcolo.prepara_pfd_fnd(RIS_quo_fnd(i2), PunCas, m_pfd, m_pmat)
            ' Computed on the section just prepared. The masonry branch then reads arcls_ec2 from
            ' this state.
            m_pfd.Ec2_calcoloreazioni(0, 1.0, 1)

            If ESG1_tipo = Tipo_Muro.a_muratura Then
                Dim fiper As Double = m_pfd.arcls_ec2
                If NOR_nor = NormativaUsata.EC Then
                    RIS_sol_fnd_STagRes(i2, PunCas) = fiper * Module1.MAT1_EC_pie_fvk0_fnd_()
                    If CAS1_Ssm_SI(PunCas) = True Then
                        RIS_sol_fnd_STagRes(i2, PunCas) /= (Module1.MAT1_EC_pie_gammaMs_fnd_())
                    Else
                        RIS_sol_fnd_STagRes(i2, PunCas) /= (Module1.MAT1_EC_pie_gammaM_fnd_())
                    End If
                Else
                    RIS_sol_fnd_STagRes(i2, PunCas) = fiper * Module1.MAT1_NTC_pie_fvk0_fnd_()
                    If CAS1_Ssm_SI(PunCas) = True Then
                        RIS_sol_fnd_STagRes(i2, PunCas) /= (Module1.MAT1_NTC_pie_gammaMs_fnd_())
                    Else
                        RIS_sol_fnd_STagRes(i2, PunCas) /= (Module1.MAT1_NTC_pie_gammaM_fnd_())
                    End If
                End If

            Else 'cls arm
                Dim isArmA As Boolean = False
                Dim Asw, Mvx As Double
                Asw = 0 : Mvx = 0
                ' Transverse foundation bars count only outside the stem zone: left of FEM_pFsx0
                ' with set 0 and right of FEM_pFdx0 with set 1. Each set needs a positive count,
                ' spacing and diameter.
                If fe_atf_si = True Then
                    If RIS_quo_fnd(i2) <= f2d.fem_nod(FEM_pFsx0, 0) Then
                        If fe_atf_numB(0) > 0 AndAlso fe_atf_pasS(0) > 0 AndAlso fe_atf_diam(0) > 0 Then
                            Mvx = fe_atf_pasS(0)
                            Asw = Math.PI / 4.0 * fe_atf_diam(0) * fe_atf_diam(0) * fe_atf_numB(0)
                            isArmA = True
                        End If
                    ElseIf RIS_quo_fnd(i2) >= f2d.fem_nod(FEM_pFdx0, 0) Then
                        If fe_atf_numB(1) > 0 AndAlso fe_atf_pasS(1) > 0 AndAlso fe_atf_diam(1) > 0 Then
                            Mvx = fe_atf_pasS(1)
                            Asw = Math.PI / 4.0 * fe_atf_diam(1) * fe_atf_diam(1) * fe_atf_numB(1)
                            isArmA = True
                        End If
                    End If
                End If
                Dim d As Double = m_pfd.utl_altezzaSezione_() - cp1_Cprf
                ' The shear width is the modelled strip ESG1_intmod_val, not a section width.
                Dim br As Double = ESG1_intmod_val
                If isArmA = False Then
                    Dim Asl As Double = ModuloCalcolo.area_armatura_long_taglio(m_pfd, RIS_sol_fnd_Mom(i2, PunCas))
                    If NOR_nor = NormativaUsata.EC Then
                        RIS_sol_fnd_STagRes(i2, PunCas) = NorEC2p1v2010.SluTagNoArmVrdc(Module1.MAT1_EC_cls_fck_fnd_(), Module1.MAT1_EC_cls_gammac_fnd_(), Asl, br, d, 0)
                    Else
                        RIS_sol_fnd_STagRes(i2, PunCas) = NorNTC14gen08.SluTagNoArmVrd(Module1.MAT1_NTC_cls_fck_fnd_(), Module1.MAT1_NTC_cls_gammac_fnd_(), Asl, br, d, 0)
                    End If
                Else
                    If NOR_nor = NormativaUsata.EC Then
                        ' Option 24 (EC) or 4 (NTC) selects the routine that also chooses the
                        ' strut angle. Otherwise 45° is used with the smaller of the two
                        ' resistances.
                        If g_dp.ParGlo(0).ParBoolean(24) Then   '26/02/2015
                            Dim teta, VRds, VRdmax As Double
                            RIS_sol_fnd_STagRes(i2, PunCas) = NorEC2p1v2010.SluTagArmVrd(Module1.MAT1_EC_cls_fck_fnd_(), Module1.MAT1_EC_cls_gammac_fnd_(), MAT1_EC_acc_fyk, MAT1_EC_acc_gammaS, Asw, Mvx, br, d, 90.0, 0.0, teta, VRds, VRdmax)
                        Else
                            Dim VRds, VRdmax As Double
                            VRds = NorEC2p1v2010.SluTagArmVrds(Module1.MAT1_EC_cls_fck_fnd_(), Module1.MAT1_EC_cls_gammac_fnd_(), MAT1_EC_acc_fyk, MAT1_EC_acc_gammaS, Asw, Mvx, br, d, 90.0, 45, 0)
                            VRdmax = NorEC2p1v2010.SluTagArmVrdmax(Module1.MAT1_EC_cls_fck_fnd_(), Module1.MAT1_EC_cls_gammac_fnd_(), MAT1_EC_acc_fyk, MAT1_EC_acc_gammaS, Asw, Mvx, br, d, 90.0, 45, 0)
                            RIS_sol_fnd_STagRes(i2, PunCas) = Math.Min(VRds, VRdmax)
                        End If

                    Else
                        'NTC08 SLU-Tag
                        If g_dp.ParGlo(0).ParBoolean(4) Then
                            Dim teta, VRds, VRdmax As Double
                            RIS_sol_fnd_STagRes(i2, PunCas) = NorNTC14gen08.SluTagArmVrd(Module1.MAT1_NTC_cls_fck_fnd_(), Module1.MAT1_NTC_cls_gammac_fnd_(), MAT1_NTC_acc_fyk, MAT1_NTC_acc_gammaS, Asw, Mvx, br, d, 90.0, 0.0, teta, VRds, VRdmax)
                        Else
                            Dim VRdcmin, VRdsmin As Double
                            VRdsmin = NorNTC14gen08.SluTagArmVrsd(MAT1_NTC_acc_fyk, MAT1_NTC_acc_gammaS, Asw, Mvx, d, 90.0, 45)
                            VRdcmin = NorNTC14gen08.SluTagArmVrcd(Module1.MAT1_NTC_cls_fck_fnd_(), Module1.MAT1_NTC_cls_gammac_fnd_(), br, d, 90.0, 45, 0)

                            RIS_sol_fnd_STagRes(i2, PunCas) = Math.Min(VRdsmin, VRdcmin)
                        End If
                    End If
                End If

            End If

            'Coeff. di sicurezza per il taglio
            If ESG1_tipo = Tipo_Muro.a_muratura Then
                If Math.Abs(RIS_sol_fnd_Tag(i2, PunCas)) <= 0.1 Then
                    RIS_sol_fnd_S_Tag_fs(i2, PunCas) = Double.PositiveInfinity
                Else
                    RIS_sol_fnd_S_Tag_fs(i2, PunCas) = RIS_sol_fnd_STagRes(i2, PunCas) / Math.Abs(RIS_sol_fnd_Tag(i2, PunCas))
                End If
            Else
                If Math.Abs(RIS_sol_fnd_Tag(i2, PunCas)) <= 0.1 Then
                    RIS_sol_fnd_S_Tag_fs(i2, PunCas) = Double.PositiveInfinity
                Else
                    RIS_sol_fnd_S_Tag_fs(i2, PunCas) = RIS_sol_fnd_STagRes(i2, PunCas) / Math.Abs(RIS_sol_fnd_Tag(i2, PunCas))
                End If
            End If

        Next

        'Salvo gli spostamenti orizzontali e verticali
        For i2 As Integer = 1 To f2d.fem_nnod

            'Orizzontali
            jf = fe3_IncognitaDaNodo_(i2, "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
            RIS_def_Ori(i2, PunCas) = f2d.fem_X(jf)

            'Verticali
            jf = fe3_IncognitaDaNodo_(i2, "verticale", ritorno) : If ritorno = 0 Then Exit Sub
            RIS_def_Ver(i2, PunCas) = f2d.fem_X(jf)

            'Per le Visualizzazioni
            Application.DoEvents()

        Next

        'Salvo lo spostamento massimo
        'Per ora uno a caso...
        RIS_def_Max(PunCas) = 10

    End Sub

    ''' <summary>
    ''' Moment, shear and axial force in the stem at a given y. SuOGiu chooses between two elements
    ''' meeting there, and LocOGlo = 1 re-expresses shear and axial force as x and y components.
    ''' </summary>
    Public Sub fe3_SollecitazioniFustoDaQuota(ByVal Quota As Double, ByVal SuOGiu As Integer, ByVal LocOGlo As Integer, _
                                        ByRef Mom As Double, ByRef Tag As Double, ByRef Nor As Double, ByRef ritorno As Integer)

        Dim PunAst, PuF As Integer
        Dim pf As Double
        fe3_InfoFemFustoDaQuota(Quota, SuOGiu, PunAst, pf, PuF, ritorno) : If ritorno = 0 Then Exit Sub

        ' The moment is multiplied by the element's direction sign, so its sign does not depend on
        ' which end the element starts from.
        Mom = f2d.fem_mom_(PunAst, pf) * PuF
        Tag = f2d.fem_tag_(PunAst, pf)
        Nor = f2d.fem_nor_(PunAst, pf)

        'Se il taglio deve essere locale:
        If LocOGlo = 1 Then 'locale
            ' The element's unit vector runs from its lower to its upper end, and v2 is that
            ' vector turned 90° and reversed. The vector N·v1 + T·v2 is split into its x part (new
            ' Tag) and its y part (new Nor).
            Dim a, b As G2dPunto

            a = New G2dPunto(f2d.fem_nod(f2d.fem_ast(PunAst, 0), 0), f2d.fem_nod(f2d.fem_ast(PunAst, 0), 1))
            b = New G2dPunto(f2d.fem_nod(f2d.fem_ast(PunAst, 1), 0), f2d.fem_nod(f2d.fem_ast(PunAst, 1), 1))
            If a.y > b.y Then
                b = New G2dPunto(f2d.fem_nod(f2d.fem_ast(PunAst, 0), 0), f2d.fem_nod(f2d.fem_ast(PunAst, 0), 1))
                a = New G2dPunto(f2d.fem_nod(f2d.fem_ast(PunAst, 1), 0), f2d.fem_nod(f2d.fem_ast(PunAst, 1), 1))
            End If

            Dim v1 As New G2dVettore(a, b)
            v1.Versore()
            Dim v2 As G2dVettore = -v1.Ruotato90a()
            v1 *= Nor
            v2 *= Tag

            Tag = v2.u + v1.u
            Nor = v2.v + v1.v
        End If

    End Sub

    ''' <summary>
    ''' Moment, shear and axial force in the foundation at a given x. The displacement at the same
    ''' point is returned through dx and dy, which fe3_memorizzarisultati uses for the soil
    ''' pressure.
    ''' </summary>
    Public Sub fe3_SollecitazioniFondazioneDaQuota(ByVal Quota As Double, ByVal SxoDX As Integer, _
                                                ByRef Mom As Double, ByRef Tag As Double, ByRef Nor As Double, ByRef ritorno As Integer, _
                                                Optional ByRef dx As Double = 0, _
                                                Optional ByRef dy As Double = 0)

        Dim PunAst As Integer
        Dim pf As Double

        fe3_InfoFemFondazioneDaQuota(Quota, SxoDX, PunAst, pf, ritorno) : If ritorno = 0 Then Exit Sub

        Mom = f2d.fem_mom_(PunAst, pf)
        Tag = f2d.fem_tag_(PunAst, pf)
        Nor = f2d.fem_nor_(PunAst, pf)

        f2d.fem_spostam(PunAst, pf, 1, dx, dy)

    End Sub

    ''' <summary>
    ''' Finds the stem element containing quota Quota, the distance from its first node along the
    ''' element, and a sign that is 1 when the element points upward. It shows a message and sets
    ''' ritorno to 0 when no element matches.
    ''' </summary>
    Public Sub fe3_InfoFemFustoDaQuota(ByVal Quota As Double, ByVal SuOGiu As Integer, _
                                     ByRef PunAst As Integer, ByRef ProFem As Double, ByRef Segno As Integer, _
                                     ByRef ritorno As Integer)

        Dim Dx As Double                        ' x del nodo
        Dim PunNod(1) As Integer
        Dim tipo As String = ""
        ritorno = 1
        Dim q As Integer = 0
        For i As Integer = 1 To f2d.fem_nast
            MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoAst(i), "tipo", tipo, "=")

            ' Collects at most two stem elements whose y range contains Quota. Two occur at a
            ' shared end node, and SuOGiu picks the first found (0) or the second.
            If tipo = "concio" Or tipo = "GiunzioneFustoFondaz" Then
                If (Quota >= f2d.fem_nod(f2d.fem_ast(i, 0), 1) And Quota <= f2d.fem_nod(f2d.fem_ast(i, 1), 1)) _
                Or (Quota >= f2d.fem_nod(f2d.fem_ast(i, 1), 1) And Quota <= f2d.fem_nod(f2d.fem_ast(i, 0), 1)) Then
                    q = q + 1
                    PunNod(q - 1) = i
                    If q = 2 Then Exit For
                End If
            End If
        Next

        If q = 0 Then MsgBox("Errore interno in fe3_InfoFemFustoDaQuota !") : ritorno = 0 : Exit Sub

        If q = 2 Then
            If SuOGiu = 0 Then
                PunAst = PunNod(0)
            Else
                PunAst = PunNod(1)
            End If
        Else
            PunAst = PunNod(0)
        End If

        ' Example: first node at y 0 and second below it with Quota −30 gives Segno −1 and ProFem
        ' 30. With the second node above, ProFem = Quota − y0.
        If f2d.fem_nod(f2d.fem_ast(PunAst, 1), 1) > f2d.fem_nod(f2d.fem_ast(PunAst, 0), 1) Then
            Segno = 1
            ProFem = -(f2d.fem_nod(f2d.fem_ast(PunAst, 0), 1) - Quota)
        Else
            Segno = -1
            ProFem = -(Quota - f2d.fem_nod(f2d.fem_ast(PunAst, 0), 1))
        End If

        Dx = Math.Abs(f2d.fem_nod(f2d.fem_ast(PunAst, 1), 0) - f2d.fem_nod(f2d.fem_ast(PunAst, 0), 0))
        ' On a sloping element, the vertical distance is converted to a distance along it.
        ' Example: dx 10, dy 100 gives alfa = atan(0.1), and 30 becomes about 30.15.
        If Dx > 0 Then
            Dim Dy As Double = Math.Abs(f2d.fem_nod(f2d.fem_ast(PunAst, 1), 1) - f2d.fem_nod(f2d.fem_ast(PunAst, 0), 1))
            If Dy > 0 Then
                Dim alfa As Double = Math.Atan(Dx / Dy)
                ProFem = ProFem / Math.Cos(alfa)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Foundation counterpart. The x test assumes the element's first node has the smaller x, as
    ''' fe3_InserisciAste builds it. ProFem is the horizontal distance from that node, with no slope
    ''' correction.
    ''' </summary>
    Public Sub fe3_InfoFemFondazioneDaQuota(ByVal Quota As Double, ByVal SXoDX As Integer, _
                                     ByRef PunAst As Integer, ByRef ProFem As Double, _
                                     ByRef ritorno As Integer)

        Dim PunNod(1) As Integer
        Dim tipo As String = ""
        ritorno = 1
        Dim q As Integer = 0
        For i As Integer = 1 To f2d.fem_nast
            MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoAst(i), "tipo", tipo, "=")
            If tipo = "fondaz" Or tipo = "GiunzioneFondazFusto" Then
                If Quota >= f2d.fem_nod(f2d.fem_ast(i, 0), 0) And Quota <= f2d.fem_nod(f2d.fem_ast(i, 1), 0) Then
                    q = q + 1
                    PunNod(q - 1) = i
                    If q = 2 Then Exit For
                End If
            End If
        Next

        If q = 0 Then MsgBox("Errore interno in fe3_InfoFemFondazioneDaQuota !") : ritorno = 0 : Exit Sub

        If q = 2 Then
            If SXoDX = 0 Then
                PunAst = PunNod(0)
            Else
                PunAst = PunNod(1)
            End If
        Else
            PunAst = PunNod(0)
        End If

        ProFem = (Quota - f2d.fem_nod(f2d.fem_ast(PunAst, 0), 0))

    End Sub

    ''' <summary>
    ''' Puts the earth pressure of case ic on every "concio" element, taking the values at each end
    ''' node and scaling by the strip ESG1_intmod_val. Rigid GiunzioneConci links get none.
    ''' </summary>
    Private Sub fe3_InserisciCarichiAsteFusto(ByVal ic As Integer, ByRef ritorno As Integer)

        ritorno = 1

        'Pressioni orizz. sul fusto
        For i As Integer = 1 To f2d.fem_nast
            Dim stringa As String = ""
            If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoAst(i), "tipo", stringa, "=") = False Then Continue For
            If stringa <> "concio" Then Continue For
            Dim ni, ns As Integer
            ni = f2d.fem_ast(i, 0)
            ns = f2d.fem_ast(i, 1)
            Dim Ss As Double
            Dim Hs As Double
            Dim Si As Double
            Dim Hi As Double
            ' Horizontal pressures are negated before use; vertical ones keep their sign.
            Ss = -ris_P_H(ni, ic) * ESG1_intmod_val
            Hs = ris_P_V(ni, ic) * ESG1_intmod_val
            Si = -ris_P_H(ns, ic) * ESG1_intmod_val
            Hi = ris_P_V(ns, ic) * ESG1_intmod_val
            AggiungiCaricoAstaOrizzontaleGlobale(f2d, i, Ss, Si)
            AggiungiCaricoAstaVerticaleGlobale(f2d, i, Hs, Hi)
            'Per le Visualizzazioni
            Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Puts concentrated stem loads of case ic on the nearest "concio" node, each as a vertical
    ''' force plus the moment from its offset. It also applies the spinotta beam loads at the stem
    ''' top and the type-0 point loads at their own nodes, with seismic factors where the case is
    ''' seismic.
    ''' </summary>
    Private Sub fe3_InserisciCarichiNodiFusto(ByVal ic As Integer, ByRef ritorno As Integer)

        ritorno = 1

        'Pressioni orizz. sul fusto (concio)
        For j As Integer = 0 To ris_FM_num - 1
            ' Zero loads are skipped, so they do not need a nearby node.
            If ris_FM_V(j, ic) = 0 Then Continue For

            Dim P, Pi As G2dPunto
            Dim indicep As Integer = -1
            Dim Dist, Rsi, DistT As Double
            Dim punteF, puntepF As Integer
            P = ris_FM_P(j, ic)
            Dim n2 As Integer
            ' Nearest-node search over nodes carrying the "concio" key; with equal distances the
            ' later node wins.
            For n2 = 1 To f2d.fem_nnod
                Dim tx As String = f2d.fem_InfoNod(n2)
                Dim t1 As String = "concio"
                Dim testo As String = ""
                If MideVan03.FunzioniBanali.EstraiStringaDaTesto(tx, t1, testo, "=") Then
                    Pi.x = f2d.fem_nod(n2, 0)
                    Pi.y = f2d.fem_nod(n2, 1)
                    Dist = G2d.DistanzaPuntoPunto(P, Pi)
                    If n2 = 1 Then DistT = Dist
                    If Dist <= DistT Then
                        DistT = Dist : indicep = n2
                    End If
                End If
            Next n2
            ' If no stem node is found, ritorno is 0 and the remaining loads are not applied.
            If indicep = -1 Then ritorno = 0 : Exit Sub
            Pi.x = f2d.fem_nod(indicep, 0)
            Pi.y = f2d.fem_nod(indicep, 1)
            ' The vertical force moves to the node with a transport moment (P.x − node x) × V.
            ' Example: force 5 at x 12 with the node at x 10 gives moment 10 on the rotation
            ' unknown and −5 on the vertical.
            Rsi = P.x - Pi.x
            punteF = fe3_IncognitaDaNodo_(indicep, "rotazione", ritorno) : If ritorno = 0 Then Exit Sub
            puntepF = fe3_IncognitaDaNodo_(indicep, "verticale", ritorno) : If ritorno = 0 Then Exit Sub
            AggiungiCaricoConcentratoSuIncognita(f2d, punteF, Rsi * ris_FM_V(j, ic))
            AggiungiCaricoConcentratoSuIncognita(f2d, puntepF, -ris_FM_V(j, ic))
            'Per le Visualizzazioni
            Application.DoEvents()
        Next j

        ' per ora sul punto piu vicino o nullo
        'Pressioni orizz. sul fusto (concio)
        For j As Integer = 0 To ris_FC_num - 1
            If ris_FC_V(j, ic) = 0 Then Continue For

            Dim M, Mi As G2dPunto
            Dim indicep As Integer = -1
            Dim Dist, Rsi, DistT As Double
            Dim punteM, puntepM As Integer
            M = ris_FC_P(j, ic)
            'cerca nodo vicino
            Dim n2 As Integer
            For n2 = 1 To f2d.fem_nnod
                Dim tx As String = f2d.fem_InfoNod(n2)
                Dim t1 As String = "concio"
                Dim testo As String = ""
                If MideVan03.FunzioniBanali.EstraiStringaDaTesto(tx, t1, testo, "=") Then
                    Mi.x = f2d.fem_nod(n2, 0)
                    Mi.y = f2d.fem_nod(n2, 1)
                    Dist = G2d.DistanzaPuntoPunto(M, Mi)
                    If n2 = 1 Then DistT = Dist
                    If Dist <= DistT Then
                        DistT = Dist : indicep = n2
                    End If
                End If
            Next n2
            If indicep = -1 Then ritorno = 0 : Exit Sub
            Mi.x = f2d.fem_nod(indicep, 0)
            Mi.y = f2d.fem_nod(indicep, 1)

            Rsi = M.x - Mi.x
            punteM = fe3_IncognitaDaNodo_(indicep, "rotazione", ritorno) : If ritorno = 0 Then Exit Sub
            puntepM = fe3_IncognitaDaNodo_(indicep, "verticale", ritorno) : If ritorno = 0 Then Exit Sub
            AggiungiCaricoConcentratoSuIncognita(f2d, punteM, Rsi * ris_FC_V(j, ic))
            AggiungiCaricoConcentratoSuIncognita(f2d, puntepM, -ris_FC_V(j, ic))
            'Per le Visualizzazioni
            Application.DoEvents()
        Next j

        'Trave Spinotta sul fusto
        If CAR1_Tst_si = True Then
            'Carichi travi spinotte sul fusto

            Dim nodo, incOriz, incVert As Integer
            ' Spinotta beam loads act on the higher end node of element 1, taken as the stem top.
            If f2d.fem_nod(f2d.fem_ast(1, 0), 1) > f2d.fem_nod(f2d.fem_ast(1, 1), 1) Then
                nodo = f2d.fem_ast(1, 0)
            Else
                nodo = f2d.fem_ast(1, 1)
            End If
            incOriz = fe3_IncognitaDaNodo_(nodo, "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
            incVert = fe3_IncognitaDaNodo_(nodo, "verticale", ritorno) : If ritorno = 0 Then Exit Sub
            Dim incRot As Integer = fe3_IncognitaDaNodo_(nodo, "rotazione", ritorno) : If ritorno = 0 Then Exit Sub
            If CAS1_Ssm_SI(ic) = True Then 'x sisma

                '----- Tst 1
                If CAR1_Tst_1_si = True Then
                    Dim TA, NA, MA As Double
                    TA = CAR1_Tst_T * CAS1_C_str_T_sism(ic)
                    NA = CAR1_Tst_N * CAS1_C_str_T_sism(ic)
                    MA = CAR1_Tst_M * CAS1_C_str_T_sism(ic)

                    ' With option 15, a positive axial load adds N × kh to the shear and scales N
                    ' by (1 − kv) or (1 + kv) by the sign case. Example: N 100, kh 0.1, kv 0.05,
                    ' sign case 0 gives T + 10 and N 95.
                    If NA > 0 AndAlso g_dp.ParGlo(0).ParBoolean(15) = True Then      '01/07/2015
                        TA += NA * SSm1_kh
                        If CAS1_Ssm_SI_sg(ic) = 0 Then   'caso nel senso della gravità
                            NA *= (1 - SSm1_kv)
                        ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                            NA *= (1 + SSm1_kv)
                        End If
                    End If

                    AggiungiCaricoConcentratoSuIncognita(f2d, incOriz, -TA)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incVert, -NA)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incRot, -MA)
                End If

                '----- Tst 2
                If CAR1_Tst_2_si = True Then
                    Dim TA, NA, MA As Double
                    TA = CAR1_Tst_2_T * CAS1_C_str_2_T_sism(ic)
                    NA = CAR1_Tst_2_N * CAS1_C_str_2_T_sism(ic)
                    MA = CAR1_Tst_2_M * CAS1_C_str_2_T_sism(ic)

                    If NA > 0 AndAlso g_dp.ParGlo(0).ParBoolean(15) = True Then      '01/07/2015
                        TA += NA * SSm1_kh
                        If CAS1_Ssm_SI_sg(ic) = 0 Then   'caso nel senso della gravità
                            NA *= (1 - SSm1_kv)
                        ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                            NA *= (1 + SSm1_kv)
                        End If
                    End If

                    AggiungiCaricoConcentratoSuIncognita(f2d, incOriz, -TA)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incVert, -NA)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incRot, -MA)
                End If

                '----- Tst 3
                If CAR1_Tst_3_si = True Then
                    Dim TA, NA, MA As Double
                    TA = CAR1_Tst_3_T * CAS1_C_str_3_T_sism(ic)
                    NA = CAR1_Tst_3_N * CAS1_C_str_3_T_sism(ic)
                    MA = CAR1_Tst_3_M * CAS1_C_str_3_T_sism(ic)

                    If NA > 0 AndAlso g_dp.ParGlo(0).ParBoolean(15) = True Then      '01/07/2015
                        TA += NA * SSm1_kh
                        If CAS1_Ssm_SI_sg(ic) = 0 Then   'caso nel senso della gravità
                            NA *= (1 - SSm1_kv)
                        ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                            NA *= (1 + SSm1_kv)
                        End If
                    End If

                    AggiungiCaricoConcentratoSuIncognita(f2d, incOriz, -TA)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incVert, -NA)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incRot, -MA)
                End If

            Else

                '----- Tst 1
                If CAR1_Tst_1_si = True Then
                    AggiungiCaricoConcentratoSuIncognita(f2d, incOriz, -CAR1_Tst_T * CAS1_C_str_T(ic))
                    AggiungiCaricoConcentratoSuIncognita(f2d, incVert, -CAR1_Tst_N * CAS1_C_str_T(ic))
                    AggiungiCaricoConcentratoSuIncognita(f2d, incRot, -CAR1_Tst_M * CAS1_C_str_T(ic))
                End If

                '----- Tst 2
                If CAR1_Tst_2_si = True Then
                    AggiungiCaricoConcentratoSuIncognita(f2d, incOriz, -CAR1_Tst_2_T * CAS1_C_str_2_T(ic))
                    AggiungiCaricoConcentratoSuIncognita(f2d, incVert, -CAR1_Tst_2_N * CAS1_C_str_2_T(ic))
                    AggiungiCaricoConcentratoSuIncognita(f2d, incRot, -CAR1_Tst_2_M * CAS1_C_str_2_T(ic))
                End If

                '----- Tst 3
                If CAR1_Tst_3_si = True Then
                    AggiungiCaricoConcentratoSuIncognita(f2d, incOriz, -CAR1_Tst_3_T * CAS1_C_str_3_T(ic))
                    AggiungiCaricoConcentratoSuIncognita(f2d, incVert, -CAR1_Tst_3_N * CAS1_C_str_3_T(ic))
                    AggiungiCaricoConcentratoSuIncognita(f2d, incRot, -CAR1_Tst_3_M * CAS1_C_str_3_T(ic))
                End If


            End If

        End If

        If CAR1_Spun_si = True Then
            Dim nc As Integer
            For i As Integer = 0 To CAR1_Spun_num - 1

                ' Only type-0 point loads sit on the stem; types 1 and 2 are handled in
                ' fe3_InserisciCarichiNodiFondazione.
                If CAR1_Spun_x_tipo(i) = 0 Then
                    nc = FEM_pCsc(i)
                    Dim incOriz, incVert, incRot As Integer
                    incOriz = fe3_IncognitaDaNodo_(nc, "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
                    incVert = fe3_IncognitaDaNodo_(nc, "verticale", ritorno) : If ritorno = 0 Then Exit Sub
                    incRot = fe3_IncognitaDaNodo_(nc, "rotazione", ritorno) : If ritorno = 0 Then Exit Sub
                    'Definizione carichi
                    Dim Ts, Ns, Ms As Double
                    Dim fx As Double = 0
                    Dim fy As Double = 0
                    Dim ms1 As Double = 0
                    If CAS1_Ssm_SI(ic) = True Then 'x sisma

                        fx = CAR1_Spun_T(i) * CAS1_C_str_pun_sism(ic, i)
                        fy = CAR1_Spun_N(i) * CAS1_C_str_pun_sism(ic, i)
                        ms1 = CAR1_Spun_M(i) * CAS1_C_str_pun_sism(ic, i)

                        If fy > 0 AndAlso g_dp.ParGlo(0).ParBoolean(15) = True Then      '01/07/2015
                            fx += fy * SSm1_kh
                            If CAS1_Ssm_SI_sg(ic) = 0 Then   'caso nel senso della gravità
                                fy *= (1 - SSm1_kv)
                            ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                                fy *= (1 + SSm1_kv)
                            End If
                        End If


                    Else
                        'comb std
                        fx = CAR1_Spun_T(i) * CAS1_C_str_pun(ic, i)
                        fy = CAR1_Spun_N(i) * CAS1_C_str_pun(ic, i)
                        ms1 = CAR1_Spun_M(i) * CAS1_C_str_pun(ic, i)
                    End If

                    Ts = fx
                    Ns = fy
                    Dim pD As G2dPunto = Module1.CalcolaPuntoCaricoPuntualeStruttura(i)
                    Dim pn0 As New G2dPunto(f2d.fem_nod(nc, 0), f2d.fem_nod(nc, 1))
                    ' The given moment plus the transport of the vertical force from the load
                    ' point to the node. Example: ms1 0, Ns 20, load 5 to the right of the node
                    ' gives Ms −100.
                    Ms = ms1 - (pD.x - pn0.x) * Ns


                    AggiungiCaricoConcentratoSuIncognita(f2d, incOriz, -Ts)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incVert, -Ns)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incRot, -Ms)
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Adds to the foundation the horizontal and vertical force differences of case ic at
    ''' FEM_pFdx1, with the moment of the horizontal part about the central node. It also applies
    ''' the type-1 and type-2 point loads at their foundation nodes.
    ''' </summary>
    Private Sub fe3_InserisciCarichiNodiFondazione(ByVal ic As Integer, ByRef ritorno As Integer)

        ritorno = 1

        '--- Aggiunta forze su suola e delle travi spinotta

        'Forze sulla suola
        Dim DeltaH As Double = RIS_FT_ppb_H(ic) - RIS_FT_att_H(ic)
        DeltaH = Math.Max(DeltaH, 0)

        Dim DeltaV As Double = RIS_FT_ppb_V(ic) - RIS_FT_att_V(ic)

        If DeltaH <> 0 OrElse DeltaV <> 0 Then

            '----- Orizzontali
            'Trasla Orizz.
            Dim Mom As Double
            Dim incOriz As Integer = fe3_IncognitaDaNodo_(FEM_pFdx1, "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
            AggiungiCaricoConcentratoSuIncognita(f2d, incOriz, -DeltaH)

            '----- Verticali
            'Trasla Vert.
            Dim incRot As Integer
            Dim incVert As Integer = fe3_IncognitaDaNodo_(FEM_pFdx1, "verticale", ritorno) : If ritorno = 0 Then Exit Sub
            AggiungiCaricoConcentratoSuIncognita(f2d, incVert, -DeltaV)

            'Ruota Orizz.
            Dim Dy As Double
            ' The lever arm is the mean height of cp2 points 1 and 2 minus the central node's y.
            ' Example: heights −80 and −100 with the node at −110 give Dy 20, so DeltaH 5 yields
            ' moment 100.
            Dim zi As Double = (cp2_cz(1, 0) + cp2_cz(2, 0)) * 0.5
            Dy = zi - f2d.fem_nod(FEM_pFc, 1)
            Mom = Dy * DeltaH
            incRot = fe3_IncognitaDaNodo_(FEM_pFc, "rotazione", ritorno) : If ritorno = 0 Then Exit Sub
            AggiungiCaricoConcentratoSuIncognita(f2d, incRot, -Mom)

        End If

        'Componenti del carico generato dalle travi spinotte
        If CAR1_Spun_si = True Then
            Dim nc, incOriz, incVert, incRot As Integer
            Dim Ts, Ns, Ms As Double
            For i As Integer = 0 To CAR1_Spun_num - 1
                If CAR1_Spun_x_tipo(i) = 1 OrElse CAR1_Spun_x_tipo(i) = 2 Then
                    nc = FEM_pCsc(i)

                    'Trovo il numero della prima, della seconda incognita aggiunta dal carico
                    incOriz = fe3_IncognitaDaNodo_(nc, "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
                    incVert = fe3_IncognitaDaNodo_(nc, "verticale", ritorno) : If ritorno = 0 Then Exit Sub
                    incRot = fe3_IncognitaDaNodo_(nc, "rotazione", ritorno) : If ritorno = 0 Then Exit Sub

                    'Definizione carichi
                    Ts = 0
                    Ns = 0
                    Ms = 0

                    If CAS1_Ssm_SI(ic) = True Then 'x sisma
                        ' Foundation point loads are negated here and later added with a plus
                        ' sign. The moment is transported using the vertical offset of the load
                        ' point from the node.
                        Ts = -CAR1_Spun_T(i) * CAS1_C_str_pun_sism(ic, i)
                        Ns = -CAR1_Spun_N(i) * CAS1_C_str_pun_sism(ic, i)
                        Ms = -CAR1_Spun_M(i) * CAS1_C_str_pun_sism(ic, i)
                    Else
                        Ts = -CAR1_Spun_T(i) * CAS1_C_str_pun(ic, i)
                        Ns = -CAR1_Spun_N(i) * CAS1_C_str_pun(ic, i)
                        Ms = -CAR1_Spun_M(i) * CAS1_C_str_pun(ic, i)
                    End If

                    Dim pD As G2dPunto = Module1.CalcolaPuntoCaricoPuntualeStruttura(i)
                    Dim pn0 As New G2dPunto(f2d.fem_nod(nc, 0), f2d.fem_nod(nc, 1))
                    Ms += (pD.y - pn0.y) * Ts

                    AggiungiCaricoConcentratoSuIncognita(f2d, incOriz, Ts)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incVert, Ns)
                    AggiungiCaricoConcentratoSuIncognita(f2d, incRot, Ms)

                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Spreads the vertical load of case ic as a uniform load on the foundation elements it covers.
    ''' When the uplift option is on, it also adds the uplift pressure normal to every foundation
    ''' element.
    ''' </summary>
    Private Sub fe3_InserisciCarichiAsteFondazione(ByVal ic As Integer, ByRef ritorno As Integer)

        ritorno = 1

        '-> x carichi nodali
        Dim L As Double = ris_FF_X1(ic) - ris_FF_X0(ic)
        ' Uniform intensity = V / (X1 − X0). Every foundation element overlapping [X0, X1] gets it
        ' in full at both ends. Example: V 600 over 0..300 gives 2.
        If L > 0 AndAlso ris_FF_V(ic) > 0 Then
            Dim p As Double
            p = ris_FF_V(ic) / L
            For j As Integer = 1 To f2d.fem_nast
                Dim stringa As String = ""
                If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoAst(j), "tipo", stringa, "=") = False Then Continue For
                If stringa <> "fondaz" AndAlso stringa <> "GiunzioneFondazFusto" Then Continue For
                If f2d.fem_nod(f2d.fem_ast(j, 1), 0) <= ris_FF_X0(ic) Then Continue For
                If f2d.fem_nod(f2d.fem_ast(j, 0), 0) >= ris_FF_X1(ic) Then Continue For

                Dim ni, ns As Integer
                ni = f2d.fem_ast(j, 0)
                ns = f2d.fem_ast(j, 1)

                Dim Ss As Double
                Dim Hs As Double
                Dim Si As Double
                Dim Hi As Double

                Ss = 0
                Hs = p
                Si = 0
                Hi = p

                AggiungiCaricoAstaOrizzontaleGlobale(f2d, j, Ss, Si)
                AggiungiCaricoAstaVerticaleGlobale(f2d, j, Hs, Hi)
            Next
        End If

        'Sottopressione sulla fondazione
        Dim sctest As String
        Dim pA, pD As Double
        ' Uplift is evaluated at each element end from its x, times the strip width, and applied
        ' as a local orthogonal load with negated values.
        If TRF1_fld_si = True Then
            For i As Integer = 1 To f2d.fem_nast
                sctest = ""
                If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoAst(i), "tipo", sctest, "=") = False Then Continue For
                If sctest <> "fondaz" AndAlso sctest <> "GiunzioneFondazFusto" Then Continue For
                pD = CalcolaSottoPressione(f2d.fem_nod(f2d.fem_ast(i, 0), 0), ic) * ESG1_intmod_val
                pA = CalcolaSottoPressione(f2d.fem_nod(f2d.fem_ast(i, 1), 0), ic) * ESG1_intmod_val
                AggiungiCaricoAstaOrtogonaleLocale(f2d, i, -pD, -pA)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Computes self weight per element from area × unit weight (plus cladding on the stem). It
    ''' adds the weight as vertical loads, and in seismic cases with option 16 also as horizontal
    ''' loads. It updates weights, centroids, volumes and the concrete cost. It is called after the
    ''' first stiffness solve of each case, as used by fe3_CalcolaFem.
    ''' </summary>
    Public Sub fe3_InserisciPesoProprio(ByVal icas As Integer, ByRef ritorno As Integer)

        Dim PF, pfr As Double
        PF = 0 : pfr = 0

        ' Unit weights depend on the code and the wall type. a_muratura uses masonry for both
        ' parts, and a_fusmur_fonca uses masonry for the stem only.
        If NOR_nor = NormativaUsata.EC Then
            PF = MAT1_EC_cls_gamma
            pfr = Module1.MAT1_EC_cls_gamma_fnd_()
            If ESG1_tipo = Tipo_Muro.a_muratura Then
                PF = MAT1_EC_pie_gamma
                pfr = Module1.MAT1_EC_pie_gamma_fnd_()
            ElseIf ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                PF = MAT1_EC_pie_gamma
            End If
        Else
            PF = MAT1_NTC_cls_gamma
            pfr = Module1.MAT1_NTC_cls_gamma_fnd_()
            If ESG1_tipo = Tipo_Muro.a_muratura Then
                PF = MAT1_NTC_pie_gamma
                pfr = Module1.MAT1_NTC_pie_gamma_fnd_()
            ElseIf ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                PF = MAT1_NTC_pie_gamma
            End If

        End If

        Dim stringa As String = ""
        RIS_PesFustoMuro = 0
        RIS_PesFustoMuro_x = 0
        RIS_PesFustoMuro_z = 0
        RIS_PesRivestimento = 0
        RIS_PesRivestimento_x = 0
        RIS_PesRivestimento_z = 0

        RIS_PesFondazMuro = 0
        RIS_PesFondazMuro_x = 0
        RIS_PesFondazMuro_z = 0
        RIS_PesTotaleMuro = 0
        RIS_VolFondazMuro = 0
        RIS_VolFustoMuro = 0
        RIS_VolTotaleMuro = 0

        'Peso proprio muro
        For i As Integer = 1 To f2d.fem_nast
            If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoAst(i), "tipo", stringa, "=") = False Then Continue For

            Dim ss As Double = 0
            Dim arnk As Double
            ' Only fondaz, concio and GiunzioneFondazFusto elements carry weight. Other links and
            ' tie rods keep ss at 0 and get no load.
            If stringa = "fondaz" Then
                ss = f2d.fem_A(i) * pfr
                RIS_PesFondazMuro += ss * f2d.fem_last(i)
                RIS_PesFondazMuro_x += ss * f2d.fem_last(i) * 0.5 * (f2d.fem_nod(f2d.fem_ast(i, 0), 0) + f2d.fem_nod(f2d.fem_ast(i, 1), 0))
                RIS_PesFondazMuro_z += ss * f2d.fem_last(i) * 0.5 * (f2d.fem_nod(f2d.fem_ast(i, 0), 1) + f2d.fem_nod(f2d.fem_ast(i, 1), 1))
                RIS_VolFondazMuro += f2d.fem_A(i) * f2d.fem_last(i)
            ElseIf stringa = "concio" Then
                ss = f2d.fem_A(i) * PF
                RIS_PesFustoMuro += ss * f2d.fem_last(i)
                RIS_PesFustoMuro_x += ss * f2d.fem_last(i) * 0.5 * (f2d.fem_nod(f2d.fem_ast(i, 0), 0) + f2d.fem_nod(f2d.fem_ast(i, 1), 0))
                RIS_PesFustoMuro_z += ss * f2d.fem_last(i) * 0.5 * (f2d.fem_nod(f2d.fem_ast(i, 0), 1) + f2d.fem_nod(f2d.fem_ast(i, 1), 1))
                RIS_VolFustoMuro += f2d.fem_A(i) * f2d.fem_last(i)
                If ESG1_riv_si = True Then
                    arnk = ESG1_riv_spess * ESG1_intmod_val * ESG1_riv_ps
                    ss += arnk
                    RIS_PesRivestimento += arnk * f2d.fem_last(i)
                    RIS_PesRivestimento_x += arnk * f2d.fem_last(i) * 0.5 * (f2d.fem_nod(f2d.fem_ast(i, 0), 0) + f2d.fem_nod(f2d.fem_ast(i, 1), 0))
                    RIS_PesRivestimento_z += arnk * f2d.fem_last(i) * 0.5 * (f2d.fem_nod(f2d.fem_ast(i, 0), 1) + f2d.fem_nod(f2d.fem_ast(i, 1), 1))
                End If
            ElseIf stringa = "GiunzioneFondazFusto" Then

                ' The rigid foundation junction has Ainfinito as its area, so its real area is
                ' read from the AreaSezione text written by fe3_InserisciAste.
                If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoAst(i), "AreaSezione", stringa, "=") = False Then
                    MsgBox("Errore interno: InserisciPesoProprio") : ritorno = 0 : Exit Sub
                End If
                ss = CDbl(stringa) * pfr
                RIS_PesFondazMuro += ss * f2d.fem_last(i)
                RIS_PesFondazMuro_x += ss * f2d.fem_last(i) * 0.5 * (f2d.fem_nod(f2d.fem_ast(i, 0), 0) + f2d.fem_nod(f2d.fem_ast(i, 1), 0))
                RIS_PesFondazMuro_z += ss * f2d.fem_last(i) * 0.5 * (f2d.fem_nod(f2d.fem_ast(i, 0), 1) + f2d.fem_nod(f2d.fem_ast(i, 1), 1))
                RIS_VolFondazMuro += CDbl(stringa) * f2d.fem_last(i)

            End If
            If ss > 0.000001 Then       'TOL
                Dim BF As Double = ss * CAS1_cM_pp(icas)
                ' Seismic self weight: horizontal −ss × kh and vertical ss × (cM ∓ kv) by sign
                ' case. Example: ss 10, cM 1.3, kv 0.05, kh 0.1 gives vertical 12.5 and horizontal
                ' −1.
                If CAS1_Ssm_SI(icas) = True AndAlso g_dp.ParGlo(0).ParBoolean(16) = True Then '16/04/2015
                    AggiungiCaricoAstaOrizzontaleGlobale(f2d, i, -ss * SSm1_kh, -ss * SSm1_kh)
                    If CAS1_Ssm_SI_sg(icas) = 0 Then   'caso nel senso della gravità
                        BF = ss * (CAS1_cM_pp(icas) - SSm1_kv)
                    ElseIf CAS1_Ssm_SI_sg(icas) = 1 Then
                        BF = ss * (CAS1_cM_pp(icas) + SSm1_kv)
                    End If

                End If
                AggiungiCaricoAstaVerticaleGlobale(f2d, i, BF, BF)
            End If

        Next

        ' The weighted coordinate sums become centroids, divided only when the weight is positive.
        If RIS_PesFustoMuro > 0 Then
            RIS_PesFustoMuro_x /= RIS_PesFustoMuro
            RIS_PesFustoMuro_z /= RIS_PesFustoMuro
        End If
        If RIS_PesRivestimento > 0 Then
            RIS_PesRivestimento_x /= RIS_PesRivestimento
            RIS_PesRivestimento_z /= RIS_PesRivestimento
        End If

        If RIS_PesFondazMuro > 0 Then
            RIS_PesFondazMuro_x /= RIS_PesFondazMuro
            RIS_PesFondazMuro_z /= RIS_PesFondazMuro
        End If

        RIS_PesTotaleMuro = RIS_PesFustoMuro + RIS_PesRivestimento + RIS_PesFondazMuro
        ' Volumes are divided by 1,000,000 before the concrete cost is computed from the total.
        RIS_VolFondazMuro /= 1000000
        RIS_VolFustoMuro /= 1000000
        RIS_VolTotaleMuro = RIS_VolFustoMuro + RIS_VolFondazMuro

        RIS_C_t_cls = RIS_C_u_cls * RIS_VolTotaleMuro

    End Sub

    ''' <summary>
    ''' Whether the wall counts as blocked for the seismic coefficients. FEM_temp_ka_sis 1 forces
    ''' false and 2 forces true. Otherwise it is true when there are tie rods, piles, or a
    ''' constraint with translation type 0 or 2.
    ''' </summary>
    Public Function MuroBloccatoKa() As Boolean
        If FEM_temp_ka_sis = 1 Then Return False
        If FEM_temp_ka_sis = 2 Then Return True
        Dim TrasVinc As Boolean = False
        If VINC1_Si = True Then
            For i As Integer = 0 To VINC1_num - 1
                If VINC1_tp_Trasl(i) = 0 OrElse VINC1_tp_Trasl(i) = 2 Then TrasVinc = True : Exit For
            Next
        End If
        If ESG1_tirt_si = True Or ESG1_pali_si = True Or TrasVinc = True Then Return True
        Return False
    End Function


    ''' <summary>
    ''' NTC factor applied to amax for kh. It returns 1 when the option is off or the wall is
    ''' blocked; otherwise the code table value is looked up from ag/9.81 and the subsoil category.
    ''' </summary>
    Public Function CalcolaBetaM_NTC() As Double

        If FEM_temp_ka = False Then Return 1

        'no opzioni x MuroBloccatoKa
        If MuroBloccatoKa() = True Then Return 1

        Dim cats As NorNTC14gen08.CategoriaSottosuolo = ConvertiCS_NTC(SSM1_CatSott)
        Dim betam As Double = NorNTC14gen08.CoefBetaEmmeCap7p11pII(SSM1_ag / 9.81, cats)

        Return betam

    End Function

    ''' <summary>
    ''' NTC factor for the slope coefficients, looked up from ag/9.81 and the subsoil category with
    ''' no blocking test.
    ''' </summary>
    Public Function CalcolaBetaS_NTC() As Double

        Dim cats As NorNTC14gen08.CategoriaSottosuolo = ConvertiCS_NTC(SSM1_CatSott)
        Dim betas As Double = NorNTC14gen08.CoefBetaEsseCap7p11pI(SSM1_ag / 9.81, cats)

        Return betas

    End Function

    ''' <summary>
    ''' EC divisor for the wall kh: 1 when the option is off or the wall is blocked, otherwise 2.
    ''' </summary>
    Public Function CalcolaRM_EC() As Double

        If FEM_temp_ka = False Then Return 1

        'no opzioni x MuroBloccatoKa
        If MuroBloccatoKa() = True Then Return 1

        Return 2 'muro non libero di traslare e ruotare

    End Function


    ''' <summary>
    ''' Updates the EC and NTC seismic coefficients for walls and slopes, unless the matching manual
    ''' flag is 3, in which case the stored values stay. Manual flag 2 keeps kh but zeroes both
    ''' vertical coefficients.
    ''' </summary>
    Public Sub CalcolaKhKv()

        If SSm1_k_manI_ec <> 3 Then

            Dim tterr As NorEC8p1v2009.TipoSpettro = ConvertiTS_EC(SSM1_tipo_spe_ec)
            Dim cater As NorEC8p1v2009.CategoriaSuolo = ConvertiCS_EC(SSM1_coe_ter_ec)
            Dim bm As Double = NorEC8p1v2009.CoefficienteTerreno(tterr, cater)
            Dim rm As Double = CalcolaRM_EC()
            SSm1_kh_ec = NorEC8p5v2004.CoefficienteKhMuri(bm, SSM1_ag_ec, rm)
            SSm1_kv_ec = NorEC8p5v2004.CoefficienteKvMuri(SSM1_ag_ec, SSM1_avg_ec, SSm1_kh_ec)
            SSm1_kh_sg_ec = NorEC8p5v2004.CoefficienteKhPendii(bm, SSM1_coe_top_ec, SSM1_ag_ec)
            SSm1_kv_sg_ec = NorEC8p5v2004.CoefficienteKvPendii(SSM1_ag_ec, SSM1_avg_ec, SSm1_kh_sg_ec)
            If SSm1_k_manI_ec = 2 Then
                SSm1_kv_ec = 0
                SSm1_kv_sg_ec = 0
            End If

        End If

        If SSm1_k_manI <> 3 Then
            Dim ctopo As NorNTC14gen08.CategoriaTopografica = ConvertiCT_NTC(SSM1_CatTopo)
            Dim cats As NorNTC14gen08.CategoriaSottosuolo = ConvertiCS_NTC(SSM1_CatSott)
            Dim amax As Double = NorNTC14gen08.AccelerazioneAmaxCap7p11(ctopo, cats, SSM1_Fo, SSM1_ag)
            Dim betam As Double = CalcolaBetaM_NTC()
            Dim betas As Double = CalcolaBetaS_NTC()
            ' Example: betam 0.38 and amax 2.0 give kh = 0.76 / 9.81 ≈ 0.0775 and kv ≈ 0.0387.
            SSm1_kh = betam * amax / 9.81       '05/11/2014
            SSm1_kv = 0.5 * SSm1_kh
            SSm1_kh_sg = betas * amax / 9.81
            SSm1_kv_sg = 0.5 * SSm1_kh_sg
            If SSm1_k_manI = 2 Then
                SSm1_kv = 0
                SSm1_kv_sg = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates three unknowns per node in the order rotation, vertical, horizontal, and fills each
    ''' element's incidences. ritorno is 0 if adding an unknown fails.
    ''' </summary>
    Public Sub fe3_CreazioneMatriceIncidenza(ByRef ritorno As Integer)


        'Aggiungo le equazioni della rotazione, verticale e orizzontale per ogni nodo
        ritorno = 1

        For k As Integer = 1 To f2d.fem_nnod
            AggiungiIncognita(f2d, ritorno, "|NomeNodo=" & CStr(k) & "|Tipo=rotazione|")
            If ritorno = 0 Then Exit Sub
            AggiungiIncognita(f2d, ritorno, "|NomeNodo=" & CStr(k) & "|Tipo=verticale|")
            If ritorno = 0 Then Exit Sub
            AggiungiIncognita(f2d, ritorno, "|NomeNodo=" & CStr(k) & "|Tipo=orizzontale|")
            If ritorno = 0 Then Exit Sub

            ' Incidence columns 1–3 take the start node's unknowns and columns 4–6 the end node's.
            ' Example: node 2 gets unknowns 4, 5 and 6 after node 1 has taken 1–3.
            For k1 As Integer = 1 To f2d.fem_nast
                If f2d.fem_ast(k1, 0) = k Then
                    f2d.fem_minc(k1, 1) = f2d.fem_ninc - 2
                    f2d.fem_minc(k1, 2) = f2d.fem_ninc - 1
                    f2d.fem_minc(k1, 3) = f2d.fem_ninc
                ElseIf f2d.fem_ast(k1, 1) = k Then
                    f2d.fem_minc(k1, 4) = f2d.fem_ninc - 2
                    f2d.fem_minc(k1, 5) = f2d.fem_ninc - 1
                    f2d.fem_minc(k1, 6) = f2d.fem_ninc
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Creates the supports under the foundation. Winkler springs on the vertical unknown of every
    ''' foundation node when the Winkler condition holds. Without piles, one horizontal spring at
    ''' the central node. With piles, horizontal, vertical and rotational springs at each pile node.
    ''' nnod and the arrays are filled only when Winkler springs are created.
    ''' </summary>
    Public Sub fe3_InserisciMolleInFondazione(ByRef nnod As Integer, ByVal pnod() As Integer, ByVal pinc() As Integer, ByVal pmol() As Integer, ByVal Amolle() As Double, ByRef ritorno As Integer)

        '   A                 B      C
        '    .----------------.------'--------.
        '             ^

        Dim Area As Double
        Dim i, j As Integer
        Dim inc As Integer


        If ESG1_pali_si = False OrElse (ESG1_pali_si = True AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1) Then

            fe3_CercaNodiInFondazione(nnod, pnod, ritorno) : If ritorno = 0 Then Exit Sub

            ' Tributary length is half the distance to the neighbours, or to the single neighbour
            ' at the ends. Example: nodes at x 0, 50, 100 give 25, 50, 25, each later times
            ' ESG1_intmod_val.
            For i = 0 To nnod - 1
                If i = 0 Then
                    Area = (f2d.fem_nod(pnod(i + 1), 0) - f2d.fem_nod(pnod(i), 0)) / 2
                ElseIf i = nnod - 1 Then
                    Area = (f2d.fem_nod(pnod(i), 0) - f2d.fem_nod(pnod(i - 1), 0)) / 2
                Else
                    Area = (f2d.fem_nod(pnod(i + 1), 0) - f2d.fem_nod(pnod(i - 1), 0)) / 2
                End If
                'Aggiungo la molla
                pinc(i) = fe3_IncognitaDaNodo_(pnod(i), "verticale", ritorno) : If ritorno = 0 Then Exit Sub
                ' Created with zero stiffness. fe3_ResettaValoreMolleInFondazione and
                ' fe3_AssegnaValoreMolleInFondazione set the values for each case.
                aggiungi_molla_(f2d, pinc(i), 0, 0)

                pmol(i) = f2d.fem_mol_nro
                Amolle(i) = Area * ESG1_intmod_val
            Next
        End If


        If ESG1_pali_si = False Then

            inc = fe3_IncognitaDaNodo_(FEM_pFc, "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
            ' With FEM_TEMP_scorfon 1 the horizontal restraint uses the given stiffness, floored
            ' at 1e-6. Otherwise it is KmollaInfinito.
            If FEM_TEMP_scorfon = 1 Then
                aggiungi_molla_(f2d, inc, Math.Max(FEM_TEMP_scorfon_rig, 0.000001), 0) '0.000001 valore minimo
            Else
                aggiungi_molla_(f2d, inc, KmollaInfinito, 0)
            End If
        End If


        If ESG1_pali_si = True Then
            Dim kpX, kpZ, kpRot As Double
            For j = 0 To ESG1_pali_num - 1
                KmollaPalo(j, kpX, kpZ, kpRot)
                inc = fe3_IncognitaDaNodo_(FEM_pPal(j), "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
                aggiungi_molla_(f2d, inc, kpX, 0)
                inc = fe3_IncognitaDaNodo_(FEM_pPal(j), "verticale", ritorno) : If ritorno = 0 Then Exit Sub
                aggiungi_molla_(f2d, inc, kpZ, 0)
                inc = fe3_IncognitaDaNodo_(FEM_pPal(j), "rotazione", ritorno) : If ritorno = 0 Then Exit Sub
                aggiungi_molla_(f2d, inc, kpRot, 0)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Pile spring stiffnesses in the global horizontal, vertical and rotational directions. The
    ''' soil layer is the one at the middle height of cp2 points 3 and 2. Geo.PaloElasRigidezza
    ''' computes the local values, which are then scaled to the strip and rotated by the pile
    ''' inclination.
    ''' </summary>
    Public Sub KmollaPalo(ByVal ipal As Integer, ByRef kpX As Double, ByRef kpZ As Double, ByRef kpRot As Double)

        Dim d, lf, E, F0, G0, gamma, al As Double
        Dim foro As Boolean
        Dim kp0, kpz0, kprigid, mp2 As Double
        Dim js, ji As Integer
        Dim xc1, zc1 As Double

        xc1 = (cp2_cx(3, 0) + cp2_cx(2, 0)) * 0.5
        zc1 = (cp2_cz(3, 0) + cp2_cz(2, 0)) * 0.5
        js = -1
        ' If the h of the last layer is at or above zc1, that layer is taken at once. Otherwise
        ' the first j with h(j) > zc1 ≥ h(j+1) is used.
        For j As Integer = 0 To TRF1_str_num - 1
            If TRF1_str_h(TRF1_str_num - 1) >= zc1 Then
                js = TRF1_str_num - 1 : Exit For
            ElseIf TRF1_str_h(j) > zc1 AndAlso TRF1_str_h(j + 1) <= zc1 Then
                js = j : Exit For
            End If
        Next
        ji = TRF1_str_punter(js)

        If ESG1_pali_tipo(ipal) = Tipo_Palo.micropalo Then
            d = ESG1_pali_micro_dB(ipal)
        Else
            d = ESG1_pali_cls_diam(ipal)
        End If

        foro = ESG1_pali_cern(ipal)
        lf = ESG1_pali_lung(ipal)

        If NOR_nor = NormativaUsata.EC Then
            E = MAT1_EC_cls_E
        Else
            E = MAT1_NTC_cls_E
        End If
        F0 = TRF1_ter_G(ji)
        G0 = 0
        gamma = TRF1_ter_p(ji)

        kpX = -1 : kpRot = -1 : kpZ = -1

        Geo.PaloElasRigidezza(d, lf, E, F0, G0, gamma, foro, kp0, kprigid, kpz0, mp2)

        'compensazione leggera w/dente
        kp0 *= ESG1_intmod_val / ESG1_pali_dst_P(ipal)
        ' Like kp0, the rotational and axial stiffness are scaled by ESG1_intmod_val / pile
        ' spacing, giving values per modelled strip.
        kprigid *= ESG1_intmod_val / ESG1_pali_dst_P(ipal)
        kpz0 *= ESG1_intmod_val / ESG1_pali_dst_P(ipal)

        al = -ESG1_pali_incl(ipal) * Math.PI / 180.0

        Dim c0f, S0f, cg1, sg1 As Double
        c0f = Math.Cos(al)
        S0f = Math.Sin(al)
        cg1 = c0f : sg1 = -S0f
        ' Transverse and axial stiffness are mixed by the inclination. Example: 30° gives kpX =
        ' 0.25·kpz0 + 0.75·kp0 and kpZ = 0.75·kpz0 + 0.25·kp0; 0° gives kpX = kp0 and kpZ = kpz0.
        kpX = sg1 ^ 2 * kpz0 + cg1 ^ 2 * kp0

        kpRot = kprigid

        cg1 = c0f : sg1 = S0f
        kpZ = cg1 ^ 2 * kpz0 + sg1 ^ 2 * kp0

    End Sub

    ''' <summary>
    ''' Fixed or elastic springs for external constraints and tie rods. Translation type 0 is rigid,
    ''' type 2 uses the given stiffness, and rotation type 0 is rigid. Tie-rod far nodes are held
    ''' rigidly both ways.
    ''' </summary>
    Public Sub fe3_InserisciMollaVincoloEsterno_Tirante(ByRef ritorno As Integer)

        Dim i As Integer
        Dim inc As Integer

        ritorno = 1

        If VINC1_Si = True Then
            For i = 0 To VINC1_num - 1
                If VINC1_tp_Trasl(i) = 0 Then
                    inc = fe3_IncognitaDaNodo_(FEM_pVin(i), "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
                    aggiungi_molla_(f2d, inc, KmollaInfinito, 0)
                ElseIf VINC1_tp_Trasl(i) = 2 Then
                    inc = fe3_IncognitaDaNodo_(FEM_pVin(i), "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
                    aggiungi_molla_(f2d, inc, VINC1_tp_Trasl_rig(i), 0)
                End If

                If VINC1_tp_Rotaz(i) = 0 Then
                    inc = fe3_IncognitaDaNodo_(FEM_pVin(i), "rotazione", ritorno) : If ritorno = 0 Then Exit Sub
                    aggiungi_molla_(f2d, inc, KmollaInfinito, 0)
                End If

            Next
        End If

        If ESG1_tirt_si = True Then
            For i = 0 To ESG1_tirt_num - 1
                inc = fe3_IncognitaDaNodo_(FEM_pTi2(i), "orizzontale", ritorno) : If ritorno = 0 Then Exit Sub
                aggiungi_molla_(f2d, inc, KmollaInfinito, 0)
                inc = fe3_IncognitaDaNodo_(FEM_pTi2(i), "verticale", ritorno) : If ritorno = 0 Then Exit Sub
                aggiungi_molla_(f2d, inc, KmollaInfinito, 0)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Zeroes the whole solution vector and sets every foundation spring to tributary area ×
    ''' Winkler modulus. The first spring update of a case then keeps all springs active.
    ''' </summary>
    Public Sub fe3_ResettaValoreMolleInFondazione(ByVal nfond As Integer, ByVal pinc() As Integer, ByVal pmol() As Integer, ByVal Amolle() As Double)

        Dim k As Integer
        Dim Kmax As Double

        For k = 0 To f2d.fem_X.Length - 1
            f2d.fem_X(k) = 0
        Next

        For k = 0 To nfond - 1
            'La molla è calcolata con kmax pari a quello dei pali
            'Vedi mail del 31/10/2014, mattina
            Kmax = Amolle(k) * FEM_temp_Winkler
            f2d.fem_mol_val(pmol(k)) = Kmax
        Next


    End Sub

    ''' <summary>
    ''' Switches each foundation spring: a positive vertical displacement over 1e-6 sets it to 0,
    ''' otherwise it gets area × Winkler modulus and counts as active. modificato becomes 1 when any
    ''' spring changes between on and off.
    ''' </summary>
    Public Sub fe3_AssegnaValoreMolleInFondazione(ByVal nfond As Integer, ByVal pinc() As Integer, ByVal pmol() As Integer, ByVal Amolle() As Double, _
                                                    ByRef modificato As Integer, ByRef molleattive As Integer, ByRef ritorno As Integer)

        Dim k As Integer
        Dim Kmax As Double

        modificato = 0
        molleattive = 0

        For k = 0 To nfond - 1
            If f2d.fem_X(pinc(k)) > 0.000001 Then 'TOL
                If f2d.fem_mol_val(pmol(k)) > 0.000001 Then 'TOL
                    modificato = 1
                End If
                f2d.fem_mol_val(pmol(k)) = 0
            Else
                molleattive = molleattive + 1
                If f2d.fem_mol_val(pmol(k)) < 0.000001 Then 'TOL
                    modificato = 1
                End If
                Kmax = Amolle(k) * FEM_temp_Winkler
                f2d.fem_mol_val(pmol(k)) = Kmax
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the 1-based number of the unknown whose info has NomeNodo equal to PunNod and Tipo
    ''' equal to Tipo, scanning all unknowns each call. When nothing matches, it shows a message,
    ''' sets ritorno to 0 and returns 0.
    ''' </summary>
    Public Function fe3_IncognitaDaNodo_(ByVal PunNod As Integer, ByVal Tipo As String, ByRef ritorno As Integer) As Integer

        Dim sottotipo As String = ""
        ritorno = 1
        For i As Integer = 1 To f2d.fem_ninc

            If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoInc(i), "NomeNodo", sottotipo, "=") = False Then Continue For
            If CInt(sottotipo) <> PunNod Then Continue For
            If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoInc(i), "Tipo", sottotipo, "=") = False Then Continue For
            If Tipo <> sottotipo Then Continue For
            Return i

        Next

        MsgBox("Errore interno: incognita fem non trovata.", MsgBoxStyle.Exclamation, g_dp.TitoloProg)
        ritorno = 0
        Return 0

    End Function

    ''' <summary>
    ''' Lists foundation nodes (those with a "fondaz" key) in node-number order, which after
    ''' fe3_OrdinaPuntiFondaz is increasing x. Pile nodes are left out. The tributary lengths in
    ''' fe3_InserisciMolleInFondazione rely on this order.
    ''' </summary>
    Public Sub fe3_CercaNodiInFondazione(ByRef NroNod As Integer, ByRef PunNod() As Integer, ByRef ritorno As Integer)

        'Nodi propri della fondazione (esclusi quelli x eventuali pali)
        ritorno = 1
        NroNod = 0
        For i As Integer = 1 To f2d.fem_nnod
            Dim aggiungo As Boolean = False
            If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(i), "fondaz", "", "=") = True Then
                aggiungo = True
                'Scarto il puntatore dell'eventuale palo
                If ESG1_pali_si = True Then
                    For ipal As Integer = 0 To ESG1_pali_num - 1
                        If i = FEM_pPal(ipal) Then aggiungo = False : Exit For
                    Next
                End If
            End If
            If aggiungo = True Then
                NroNod = NroNod + 1
                PunNod(NroNod - 1) = i
            End If
        Next

    End Sub

    ''' <summary>
    ''' Creates all elements: stem elements between consecutive concio nodes, foundation elements
    ''' between consecutive foundation nodes, the rigid stem-to-foundation link and the tie rods.
    ''' Stiffness comes from the code and wall type. Area and inertia are read from the geometry at
    ''' each element's midpoint.
    ''' </summary>
    Public Sub fe3_InserisciAste(ByRef ritorno As Integer)

        Dim A, B As Double
        Dim stringa As String = ""
        Dim S1 As Double = 0
        Dim G1 As Double = 0

        If NOR_nor = NormativaUsata.EC Then
            S1 = MAT1_EC_cls_E
            G1 = Module1.MAT1_EC_cls_E_fnd_()
            If ESG1_tipo = Tipo_Muro.a_muratura Then
                S1 = MAT1_EC_pie_E
                G1 = Module1.MAT1_EC_pie_E_fnd_()
            ElseIf ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                S1 = MAT1_EC_pie_E
            End If
        Else
            S1 = MAT1_NTC_cls_E
            G1 = Module1.MAT1_NTC_cls_E_fnd_()
            If ESG1_tipo = Tipo_Muro.a_muratura Then
                S1 = MAT1_NTC_pie_E
                G1 = Module1.MAT1_NTC_pie_E_fnd_()
            ElseIf ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                S1 = MAT1_NTC_pie_E
            End If
        End If

        For i As Integer = 1 To f2d.fem_nnod
            ' A stem element is made only between node i and node i+1 when both carry a concio
            ' key, so it depends on the ordering done in fe3_InserisciPunti.
            If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(i), "concio", stringa, "=") = False Or _
               MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(i + 1), "concio", "", "=") = False Then Continue For

            Dim toly As Double
            toly = (f2d.fem_nod(i, 1) + f2d.fem_nod(i + 1, 1)) / 2
            Module1.AreaJbSezElv_daZ(toly, A, B, 0, 0, 0, 0)
            ' When the geometry gives no area, both values fall back to 3000.
            If A < 0.000001 Then 'TOL
                A = 3000
                B = 3000
            End If
            Dim n1 As Integer

            n1 = CInt(stringa)
            ' The bottom node of a concio that is not also the top node of the next gets a rigid
            ' GiunzioneConci link instead of a normal element.
            If FEM_pInf(n1) = i AndAlso FEM_pInf(n1) <> FEM_pSup(n1 + 1) Then
                AggiungiAsta(f2d, i, i + 1, Jinfinito, Ainfinito, S1, ritorno, "|tipo=GiunzioneConci|concio=" & stringa & "|", 0, 0)
                If ritorno = 0 Then Exit Sub
            Else
                ' B goes in the slot that receives Jinfinito for rigid links and A in the slot of
                ' Ainfinito.
                AggiungiAsta(f2d, i, i + 1, B, A, S1, ritorno, "|tipo=concio|concio=" & stringa & "|", 0, 0)
                If ritorno = 0 Then Exit Sub
            End If
        Next

        'Aste della Fondazione
        Dim Xc As Double
        ' Each foundation node is joined only to the next foundation node in numbering, so the
        ' chain follows increasing x.
        For i As Integer = 1 To f2d.fem_nnod
            If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(i), "fondaz", "", "=") = False Then Continue For
            For ii As Integer = i + 1 To f2d.fem_nnod
                If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(ii), "fondaz", "", "=") = False Then Continue For
                Xc = (f2d.fem_nod(i, 0) + f2d.fem_nod(ii, 0)) / 2
                Module1.AreaJbSezFond_daX(Xc, A, B, 0, 0, 0, 0)
                ' Elements between the x of FEM_pFsx0 and FEM_pFdx0 become rigid. Their real area
                ' is kept in the info text for fe3_InserisciPesoProprio.
                If f2d.fem_nod(i, 0) >= f2d.fem_nod(FEM_pFsx0, 0) And f2d.fem_nod(ii, 0) <= f2d.fem_nod(FEM_pFdx0, 0) Then
                    stringa = "|tipo=GiunzioneFondazFusto|AreaSezione=" & CStr(A) & "|"
                    A = Ainfinito
                    B = Jinfinito
                Else
                    stringa = "|tipo=fondaz|"
                End If
                AggiungiAsta(f2d, i, ii, B, A, G1, ritorno, stringa, 0, 0)
                If ritorno = 0 Then Exit Sub
                Exit For
            Next
        Next

        'Asta di giunzione fra il piede del fusto e il nodo centrale della fondazione
        AggiungiAsta(f2d, FEM_pInf(ESG1_elev_conc_num - 1), FEM_pFc, Jinfinito, Ainfinito, G1, ritorno, "|tipo=GiunzioneFustoFondaz|", 0, 0)
        If ritorno = 0 Then Exit Sub

        'Aste del tirante
        If ESG1_tirt_si = True Then
            Dim E0 As Double = 0
            If NOR_nor = NormativaUsata.EC Then
                E0 = MAT1_EC_tirt_E
            Else
                E0 = MAT1_NTC_tirt_E
            End If

            For i As Integer = 0 To ESG1_tirt_num - 1
                B = 1
                ' Tie-rod area per strip = area × ESG1_intmod_val / spacing, with 1 in the inertia
                ' slot. Example: area 1.5, width 100, spacing 250 gives 0.6.
                A = ESG1_tirt_Area(i) * ESG1_intmod_val / ESG1_tirt_dst_T(i)
                AggiungiAsta(f2d, FEM_pTir(i), FEM_pTi2(i), B, A, E0, ritorno, "|Tirante=" & i.ToString & "|", 0, 0)
                If ritorno = 0 Then Exit Sub
                ' Prestress is applied as an imposed strain −PreT/(E0 × area) on the element just
                ' added. Example: PreT 150, E0 2,000,000, area 1.5 gives −5e-5.
                f2d.fem_lamimp(f2d.fem_nast) = -ESG1_tirt_PreT(i) / (E0 * ESG1_tirt_Area(i))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Creates every node and stores the special ones in the FEM_p* pointers. For each concio it
    ''' adds top and bottom nodes, nodes where constraints, tie rods or stem point loads meet it,
    ''' and refinement nodes. Then it adds the foundation points, pile nodes, foundation point-load
    ''' nodes and refinement, and last the tie-rod far nodes. Each group is ordered so that
    ''' consecutive numbers are neighbours.
    ''' </summary>
    Public Sub fe3_InserisciPunti(ByRef ritorno As Integer)

        Dim PuntP As G2dPunto
        Dim PuntS As G2dPunto
        Dim PuntK2 As G2dPunto
        Dim nf As Integer
        Dim Suoln As Integer
        Dim xi, xs, zi, zs As Double
        Dim Vettor0 As G2dVettore
        Dim VettorXUno As G2dVettore
        Dim VettorZUno As G2dVettore


        'Inserimento punti:
        'spezzoni, conci, fondazione, pali, aste di

        PuntP = New G2dPunto
        PuntS = New G2dPunto
        nf = 0

        Vettor0 = New G2dVettore 'punto iniziale
        VettorXUno = New G2dVettore(1, 0)
        VettorZUno = New G2dVettore(0, 1)

        ritorno = 1

        'Inserisco i punti del Fusto
        For i As Integer = 0 To ESG1_elev_conc_num - 1
            Suoln = ESG1_elev_punSez_sup(i)
            nf = ESG1_elev_punSez_inf(i)

            'Aggiungo i conci
            xs = -se2_ybaG(Suoln) + co3_delta_x_(i, 0)            'slittamento
            xi = -se2_ybaG(nf) + co3_delta_x_(i, 1)            'slittamento

            If i = 0 Then
                zs = 0
            Else
                zs = ESG1_elev_conc_h(i - 1)
            End If

            zi = ESG1_elev_conc_h(i)

            PuntS = New G2dPunto(xs, -zs)
            PuntP = New G2dPunto(xi, -zi)

            'Aggiungo i punti "superiore" e "inferiore" del concio
            FEM_pSup(i) = AggiungiNodo_(f2d, PuntS.x, PuntS.y, "|concio=" & i.ToString & "|sup|", 1, 0, 0.001, 1)
            FEM_pInf(i) = AggiungiNodo_(f2d, PuntP.x, PuntP.y, "|concio=" & i.ToString & "|inf|", 1, 0, 0.001, 1)

            'Aggiungo i punti d'incrocio col vincolo
            If VINC1_Si = True Then
                For k As Integer = 0 To VINC1_num - 1
                    ' A feature falls in this concio when its y is at or below the top and
                    ' strictly above the bottom. Its x is interpolated: top (10, 0) and bottom
                    ' (20, −100) at y −40 give x 14.
                    If VINC1_quota(k) <= PuntS.y And VINC1_quota(k) > PuntP.y Then
                        PuntK2 = New G2dPunto
                        PuntK2.y = VINC1_quota(k)
                        PuntK2.x = PuntS.x + (PuntP.x - PuntS.x) * (PuntK2.y - PuntS.y) / (PuntP.y - PuntS.y)
                        'Definizione Punto
                        FEM_pVin(k) = AggiungiNodo_(f2d, PuntK2.x, PuntK2.y, "|concio=" & i.ToString & "|vin=" & k.ToString & "|", 1, 0, 0.001, 1)
                    End If
                Next
            End If

            'Aggiungo i punti d'incrocio col Tirante
            If ESG1_tirt_si = True Then
                For k As Integer = 0 To ESG1_tirt_num - 1
                    If ESG1_tirt_z(k) <= PuntS.y And ESG1_tirt_z(k) > PuntP.y Then
                        PuntK2 = New G2dPunto
                        PuntK2.y = ESG1_tirt_z(k)
                        PuntK2.x = PuntS.x + (PuntP.x - PuntS.x) * (PuntK2.y - PuntS.y) / (PuntP.y - PuntS.y)
                        'Definizione Punto
                        FEM_pTir(k) = AggiungiNodo_(f2d, PuntK2.x, PuntK2.y, "|concio=" & i.ToString & "|TiranteIni=" & k.ToString & "|", 1, 0, 0.001, 1)
                    End If
                Next
            End If

            'Aggiungo i punti d'incrocio col Puntone
            If CAR1_Spun_si = True Then
                For k As Integer = 0 To CAR1_Spun_num - 1
                    If CAR1_Spun_x_tipo(k) = 0 Then
                        If -CAR1_Spun_X(k) <= PuntS.y And -CAR1_Spun_X(k) > PuntP.y Then
                            PuntK2 = New G2dPunto
                            PuntK2.y = -CAR1_Spun_X(k)
                            PuntK2.x = PuntS.x + (PuntP.x - PuntS.x) * (PuntK2.y - PuntS.y) / (PuntP.y - PuntS.y)
                            'Definizione Punto
                            FEM_pCsc(k) = AggiungiNodo_(f2d, PuntK2.x, PuntK2.y, "|concio=" & i.ToString & "|CarStrPun=" & k.ToString & "|", 1, 0, 0.001, 1)
                        End If
                    End If
                Next
            End If

            'Aggiungo ed ottimizzo i nodi dei conci(infittimento)
            fe3_OrdinaPuntiConcio(i)
            ' Ordering first makes the concio's nodes consecutive by decreasing y for the pairwise
            ' refinement. Ordering again places the new nodes among them.
            fe3_InfittisciPuntiConcio(i)
            fe3_OrdinaPuntiConcio(i)
        Next

        'Inserimento punti della fondazione:
        'Estremo Sx, Estremo Dx, spigoli estremi della fondazione, aste di fondazione
        nf = f2d.fem_nnod
        Dim p_fsx0, p_fsx1, p_fc, p_fdx0, p_fdx1 As G2dPunto

        ' The foundation line runs from cp2 point 3 to point 2. Its intersections with the
        ' verticals through point 6, point 0 and the stem foot give the other foundation points.
        p_fsx1 = New G2dPunto(cp2_cx(3, 0), cp2_cz(3, 0))
        p_fdx0 = New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0))
        Vettor0 = New G2dVettore(p_fsx1, p_fdx0)

        ' The highest-numbered node at this point is the lowest node of the last concio, which the
        ' ordering has put last, so it marks the stem foot.
        PuntP = New G2dPunto(f2d.fem_nod(f2d.fem_nnod, 0), f2d.fem_nod(f2d.fem_nnod, 1))          'slittamento
        G2d.IntersecaRette(p_fsx1, Vettor0, New G2dPunto(cp2_cx(6, 0), cp2_cz(6, 0)), VettorZUno, p_fsx0)
        G2d.IntersecaRette(p_fsx1, Vettor0, New G2dPunto(cp2_cx(0, 0), cp2_cz(0, 0)), VettorZUno, p_fdx1)
        G2d.IntersecaRette(p_fsx1, Vettor0, PuntP, VettorZUno, p_fc)

        'Punti centrali della fondazione
        FEM_pFc = AggiungiNodo_(f2d, p_fc.x, p_fc.y, "|fondaz=centrale|", 1, 0, 0.001, 1)
        FEM_pFdx0 = AggiungiNodo_(f2d, p_fdx1.x, p_fdx1.y, "|fondaz=dx0|", 1, 0, 0.001, 1)
        FEM_pFdx1 = AggiungiNodo_(f2d, p_fdx0.x, p_fdx0.y, "|fondaz=dx1|", 1, 0, 0.001, 1)
        FEM_pFsx0 = AggiungiNodo_(f2d, p_fsx0.x, p_fsx0.y, "|fondaz=sx0|", 1, 0, 0.001, 1)
        FEM_pFsx1 = AggiungiNodo_(f2d, p_fsx1.x, p_fsx1.y, "|fondaz=sx1|", 1, 0, 0.001, 1)

        'Punti dei Pali
        If ESG1_pali_si = True Then
            Dim p_pal As G2dPunto
            For i As Integer = 0 To ESG1_pali_num - 1
                p_pal = New G2dPunto
                p_pal.x = p_fsx1.x + ESG1_pali_dst_F(i)         'slittamento
                ' Pile nodes lie on the foundation line at distance ESG1_pali_dst_F from point 3,
                ' with y interpolated along the line.
                p_pal.y = p_fsx1.y + (p_fdx0.y - p_fsx1.y) * (p_pal.x - p_fsx1.x) / (p_fdx0.x - p_fsx1.x)
                FEM_pPal(i) = AggiungiNodo_(f2d, p_pal.x, p_pal.y, "|fondaz=palo|palo=" & i.ToString & "|", 1, 0, 0.001, 1)

            Next
        End If

        'Aggiungo i punti di Carica Concentrata Sotto il Plinto
        If CAR1_Spun_si = True Then
            Dim pcx As G2dPunto
            For i As Integer = 0 To CAR1_Spun_num - 1
                If CAR1_Spun_x_tipo(i) = 1 Then
                    'x dalla fine
                    pcx = New G2dPunto
                    ' Type 1 measures the load position back from cp2 point 2 and type 2 forward
                    ' from point 3. Both lie on the foundation line.
                    pcx.x = p_fdx0.x - CAR1_Spun_X(i)
                    pcx.y = p_fsx1.y + (p_fdx0.y - p_fsx1.y) * (pcx.x - p_fsx1.x) / (p_fdx0.x - p_fsx1.x)
                    FEM_pCsc(i) = AggiungiNodo_(f2d, pcx.x, pcx.y, "|fondaz=carstrpun|CarStrPun=" & i.ToString & "|", 1, 0, 0.001, 1)

                ElseIf CAR1_Spun_x_tipo(i) = 2 Then 'x dall'inizio
                    pcx = New G2dPunto
                    pcx.x = p_fsx1.x + CAR1_Spun_X(i)
                    pcx.y = p_fsx1.y + (p_fdx0.y - p_fsx1.y) * (pcx.x - p_fsx1.x) / (p_fdx0.x - p_fsx1.x)
                    FEM_pCsc(i) = AggiungiNodo_(f2d, pcx.x, pcx.y, "|fondaz=carstrpun|CarStrPun=" & i.ToString & "|", 1, 0, 0.001, 1)

                End If
            Next
        End If


        'Aggiungo i punti infittendo la fondazione
        fe3_OrdinaPuntiFondaz()
        ' Same order, refine, order sequence as for the conci. Tie-rod far nodes are added later,
        ' so they are not foundation nodes and are not reordered.
        fe3_InfittisciPuntiFondaz()
        fe3_OrdinaPuntiFondaz()

        'Aggiungo il Vincolo  Tirante
        If ESG1_tirt_si = True Then
            Dim p_tir As G2dPunto
            Dim Pre As Double
            For i As Integer = 0 To ESG1_tirt_num - 1
                p_tir = New G2dPunto
                Pre = 1
                ' The fraction passed to Pfinaletirante_ is global option 23 / 100 for rods with
                ' no positive prestress, otherwise option 22 / 100.
                If ESG1_tirt_PreT(i) <= 0 Then
                    Pre = g_dp.ParGlo(0).ParDouble(23) / 100.0
                Else
                    Pre = g_dp.ParGlo(0).ParDouble(22) / 100.0
                End If
                p_tir = Pfinaletirante_(i, Pre)
                FEM_pTi2(i) = AggiungiNodo_(f2d, p_tir.x, p_tir.y, "|TiranteFin=" & i.ToString & "|", 1, 0, 0.001, 1)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds evenly spaced nodes between each node of concio ic and the next node of the same
    ''' concio, whenever the gap exceeds the step in global option 20. Only nodes present at the
    ''' start are scanned, and new nodes go to the end of the numbering.
    ''' </summary>
    Private Sub fe3_InfittisciPuntiConcio(ByVal ic As Integer)

        FEM_G_pc_passo_elv = g_dp.ParGlo(0).ParDouble(20)
        Dim i1, i2, conta, PieG, lepasso As Double
        Dim ns As Integer
        Dim ii As Integer
        Dim P1, P2 As G2dPunto
        Dim nnod0 As Integer = f2d.fem_nnod


        For k1 As Integer = 1 To nnod0
            If fe3_NodoDentroConcio_(ic, k1) = 1 Then
                For k2 As Integer = k1 + 1 To nnod0
                    If fe3_NodoDentroConcio_(ic, k2) = 1 Then
                        P1 = New G2dPunto(f2d.fem_nod(k1, 0), f2d.fem_nod(k1, 1))
                        P2 = New G2dPunto(f2d.fem_nod(k2, 0), f2d.fem_nod(k2, 1))
                        PieG = G2d.DistanzaPuntoPunto(P1, P2)
                        If PieG <= FEM_G_pc_passo_elv Then Exit For
                        ' Example: gap 250 with step 100 gives ns 3, so 2 nodes at 83.33 and
                        ' 166.67. A gap of 200 gives floor(1.99999) + 1 = 2 and one node, so exact
                        ' multiples get no extra segment.
                        ns = CInt(Math.Floor(PieG / FEM_G_pc_passo_elv - 0.00001)) + 1
                        lepasso = PieG / ns

                        For ii = 0 To ns - 2
                            conta = lepasso * (ii + 1)
                            i1 = (f2d.fem_nod(k1, 0) * (PieG - conta) + f2d.fem_nod(k2, 0) * conta) / PieG
                            i2 = (f2d.fem_nod(k1, 1) * (PieG - conta) + f2d.fem_nod(k2, 1) * conta) / PieG
                            AggiungiNodo_(f2d, i1, i2, "|concio=" & CStr(ic) & "|PuntoGenerico|", 1, 0, 0.001, 1)
                        Next
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Foundation counterpart, using global option 21 as the step and tagging new nodes
    ''' "fondaz=Generico".
    ''' </summary>
    Private Sub fe3_InfittisciPuntiFondaz()

        FEM_G_pc_passo_fnd = g_dp.ParGlo(0).ParDouble(21)
        Dim i1, i2, conta, PieG, lepasso As Double
        Dim ns, ii As Integer
        Dim P1, P2 As G2dPunto
        Dim nnod0 As Integer = f2d.fem_nnod

        For k1 As Integer = 1 To nnod0
            If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(k1), "fondaz", "", "=") = False Then Continue For
            For k2 As Integer = k1 + 1 To nnod0
                If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(k2), "fondaz", "", "=") = False Then Continue For
                P1 = New G2dPunto(f2d.fem_nod(k1, 0), f2d.fem_nod(k1, 1))
                P2 = New G2dPunto(f2d.fem_nod(k2, 0), f2d.fem_nod(k2, 1))
                PieG = G2d.DistanzaPuntoPunto(P1, P2)
                If PieG <= FEM_G_pc_passo_fnd Then Exit For
                ns = CInt(Math.Floor(PieG / FEM_G_pc_passo_fnd - 0.00001)) + 1
                lepasso = PieG / ns

                For ii = 0 To ns - 2
                    conta = lepasso * (ii + 1)
                    i1 = (f2d.fem_nod(k1, 0) * (PieG - conta) + f2d.fem_nod(k2, 0) * conta) / PieG
                    i2 = (f2d.fem_nod(k1, 1) * (PieG - conta) + f2d.fem_nod(k2, 1) * conta) / PieG

                    AggiungiNodo_(f2d, i1, i2, "|fondaz=Generico|", 1, 0, 0.001, 1)
                Next

                Exit For
            Next
        Next

    End Sub

    ''' <summary>
    ''' Orders the nodes of concio ic by decreasing y, swapping node data in place. Every swap is
    ''' mirrored in the pointer fields through fe3_ControlloPuntatoriConcio, so FEM_pSup, FEM_pInf
    ''' and the feature pointers keep pointing at the same points.
    ''' </summary>
    Private Sub fe3_OrdinaPuntiConcio(ByVal ic As Integer)

        Dim testo As String = ""
        Dim k As Integer

        For k1 As Integer = 1 To f2d.fem_nnod
            k = fe3_PuntConcioDaInfo_(f2d.fem_InfoNod(k1))
            If k = ic Then
                For k2 As Integer = k1 + 1 To f2d.fem_nnod
                    k = fe3_PuntConcioDaInfo_(f2d.fem_InfoNod(k2))
                    If k = ic Then
                        If f2d.fem_nod(k1, 1) < f2d.fem_nod(k2, 1) Then
                            MideVan2.FemUtl.Utili.ScambiaNodo(f2d, k1, k2)
                            fe3_ControlloPuntatoriConcio(ic, k1, k2)
                        End If
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Orders foundation nodes by increasing x in the same way, fixing the foundation pointers
    ''' after each swap.
    ''' </summary>
    Private Sub fe3_OrdinaPuntiFondaz()

        Dim testo As String = ""

        For k1 As Integer = 1 To f2d.fem_nnod
            If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(k1), "fondaz", "", "=") = False Then Continue For
            For k2 As Integer = k1 + 1 To f2d.fem_nnod
                If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(k2), "fondaz", "", "=") = False Then Continue For

                If f2d.fem_nod(k1, 0) > f2d.fem_nod(k2, 0) Then
                    MideVan2.FemUtl.Utili.ScambiaNodo(f2d, k1, k2)
                    fe3_ControlloPuntatoriFond(k1, k2)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns 1 when the node is the concio's top node or carries concio=PunCon, and −1 otherwise.
    ''' </summary>
    Private Function fe3_NodoDentroConcio_(ByVal PunCon As Integer, ByVal PunNod As Integer) As Integer
        Dim concio As String = ""
        If FEM_pSup(PunCon) = PunNod Then Return 1
        If MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(PunNod), "concio", concio, "=") = False Then Return -1
        If PunCon = Integer.Parse(concio) Then Return 1
        Return -1
    End Function

    ''' <summary>
    ''' Concio index from a node's info text, or −1 without a concio key. Integer.Parse throws on a
    ''' value that is not an integer.
    ''' </summary>
    Private Function fe3_PuntConcioDaInfo_(ByVal info As String) As Integer
        Dim concio As String = ""
        If MideVan03.FunzioniBanali.EstraiStringaDaTesto(info, "concio", concio, "=") = False Then Return -1
        Return Integer.Parse(concio)
    End Function

    ''' <summary>
    ''' After nodes p1 and p2 are swapped, exchanges them in the concio's top and bottom pointers
    ''' and in any tie-rod, stem point-load or constraint pointer that belongs to concio ic.
    ''' </summary>
    Private Sub fe3_ControlloPuntatoriConcio(ByVal ic As Integer, ByVal p1 As Integer, ByVal p2 As Integer)

        fe3_ControllaPuntatore(FEM_pSup(ic), p1, p2)
        fe3_ControllaPuntatore(FEM_pInf(ic), p1, p2)

        Dim i, j As Integer
        If ESG1_tirt_si = True Then
            For i = 0 To ESG1_tirt_num - 1
                If f2d.fem_InfoNod(FEM_pTir(i)) <> Nothing Then
                    j = fe3_PuntConcioDaInfo_(f2d.fem_InfoNod(FEM_pTir(i)))
                    If j = ic Then fe3_ControllaPuntatore(FEM_pTir(i), p1, p2)
                End If
            Next
        End If

        If CAR1_Spun_si = True Then
            For i = 0 To CAR1_Spun_num - 1
                If CAR1_Spun_x_tipo(i) = 0 Then
                    If f2d.fem_InfoNod(FEM_pCsc(i)) <> Nothing Then
                        j = fe3_PuntConcioDaInfo_(f2d.fem_InfoNod(FEM_pCsc(i)))
                        If j = ic Then fe3_ControllaPuntatore(FEM_pCsc(i), p1, p2)
                    End If
                End If
            Next
        End If

        If VINC1_Si = True Then
            For i = 0 To VINC1_num - 1
                If f2d.fem_InfoNod(FEM_pVin(i)) <> Nothing Then
                    j = fe3_PuntConcioDaInfo_(f2d.fem_InfoNod(FEM_pVin(i)))
                    If j = ic Then fe3_ControllaPuntatore(FEM_pVin(i), p1, p2)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Foundation counterpart: exchanges p1 and p2 in the pile, foundation point-load and tooth
    ''' pointers and in the five foundation corner pointers.
    ''' </summary>
    Private Sub fe3_ControlloPuntatoriFond(ByVal p1 As Integer, ByVal p2 As Integer)

        Dim i As Integer
        If ESG1_pali_si = True Then
            For i = 0 To ESG1_pali_num - 1
                fe3_ControllaPuntatore(FEM_pPal(i), p1, p2)
            Next
        End If

        If CAR1_Spun_si = True Then
            For i = 0 To CAR1_Spun_num - 1
                If CAR1_Spun_x_tipo(i) = 1 OrElse CAR1_Spun_x_tipo(i) = 2 Then
                    fe3_ControllaPuntatore(FEM_pCsc(i), p1, p2)
                End If
            Next
        End If

        If ESG1_dent_si = True Then
            fe3_ControllaPuntatore(FEM_pDnt_S, p1, p2)
        End If

        fe3_ControllaPuntatore(FEM_pFsx1, p1, p2)
        fe3_ControllaPuntatore(FEM_pFsx0, p1, p2)
        fe3_ControllaPuntatore(FEM_pFc, p1, p2)
        fe3_ControllaPuntatore(FEM_pFdx0, p1, p2)
        fe3_ControllaPuntatore(FEM_pFdx1, p1, p2)

    End Sub

    ''' <summary>
    ''' Pointer equal to i1 becomes i2 and vice versa; any other value is left alone.
    ''' </summary>
    Private Sub fe3_ControllaPuntatore(ByRef puntatore As Integer, ByVal i1 As Integer, ByVal i2 As Integer)

        If puntatore = i1 Then
            puntatore = i2
        ElseIf puntatore = i2 Then
            puntatore = i1
        End If

    End Sub

    ''' <summary>
    ''' Text for a section check code: 0 and 1 are the verified and not-verified results, 2–4 are
    ''' numbered errors and any other code is a generic error.
    ''' </summary>
    Private Function MexErrorePfd_(ByVal ind As Integer) As String
        Dim Stringa As String = ""
        Select Case ind
            Case 0
                Stringa = "verificato"
            Case 1
                Stringa = "non verificato"
            Case 2
                Stringa = "errore(2)"
            Case 3
                Stringa = "errore(3)"
            Case 4
                Stringa = "errore(4)"
            Case Else
                Stringa = "errore generico"
        End Select

        Return Stringa
    End Function

#End Region

End Module
End Namespace

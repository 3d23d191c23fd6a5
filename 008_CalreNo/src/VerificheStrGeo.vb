' Runs the complete analysis of the PL1_ entries and keeps the per-entry result records in PL9_ver
' along with the status flags RelazioneOk, AnalisiGeoOK and AnalisiStrOK. EseguiAnalisi drives the
' work: it checks that some entry has a type other than nessuno and that a norm option is selected
' through ControlloNormaMat. It then runs the data, geotechnical and structural steps in a fixed
' order. VerificheDati fills the geometry fields that later steps use. The two
' VerificheDati_SLU_TA_ functions return 1 or 0 to tell whether a load case suits the selected
' norm. PiallaVerificheGeo resets the geotechnical results to sentinel values.
Imports MideVan
Imports MideVan.MetodiNum

Partial Module VerificheStrGeo

    Public Sub EseguiAnalisi(ByVal msg As MideVan.IMsgEsecuzione)

        CancellaRisultati()

        ' RelazioneOk is set True only on the last line, so every early Exit Sub below leaves it
        ' False.
        RelazioneOk = False

        Dim n_pl_tot As Integer = 0
        Dim i As Integer, [is] As String = ""

        ' Counts the entries typed nessuno. When that count equals PL1_n_plinti the analysis
        ' stops, which also covers zero entries (0 = 0). For example, with 3 entries that are all
        ' nessuno the count is 3, which equals 3, so the error is raised.
        n_pl_tot = 0
        For i = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) = Module1_plt.tipo_plinto.nessuno Then n_pl_tot += 1
        Next

        If n_pl_tot = PL1_n_plinti Then
            msg.ErrAscoltatore.Errore("Non ci sono plinti.", g_dp.TitoloProg, MideVan.Err.LivelloErrore.Alto)
            Exit Sub
        End If

        ' A result below zero means no norm combination is selected. Both analysis flags are
        ' cleared and the info text is refreshed before exiting.
        If ControlloNormaMat(msg) < 0 Then
            AnalisiGeoOK = False
            AnalisiStrOK = False
            Principale.TestoInfoGenerali(False)
            Exit Sub
        End If

        ' The calls below are Subs, so AnalisiGeoOK becomes True once they return, whatever they
        ' reported through msg.
        AnalisiGeoOK = False

        ' VerificheDati runs first so that the PL9_ver areas, vertices and pm_calcolato are set
        ' before the volume, geotechnical and sigma steps.
        VerificheDati(msg)

        VerificaVolumi(msg)

        VerificheGeotecniche(msg)

        CalcolaSigma_SuMagrone(msg)

        CalcolaSigma_SuTerreno(msg)

        CalcolaSigma_SuTerreno_TuttiCasi(msg)

        AnalisiGeoOK = True
        AnalisiStrOK = False

        ' Receives Nothing instead of msg, so this call has no message sink.
        VerificaPunzArea(Nothing)

        VerificheStrutturali(msg)

        ' armOk is read after VerificheStrutturali. If it is False, AnalisiGeoOK stays True while
        ' AnalisiStrOK and RelazioneOk stay False.
        If Not armOk Then
            Exit Sub
        End If

        AnalisiStrOK = True

        msg.MsgAscoltatore.Messaggio("Analisi Completa Eseguita", g_dp.TitoloProg, MideVan.Msg.TipoMessaggio.Alto)
        RelazioneOk = True
    End Sub

    ''' <summary>
    ''' The tests run in priority order and the first match wins. With PL5_DM_ok and both PL4 flags
    ''' set, SLU is reported. With PL5_DM_ok set but neither PL4 flag set, the EC and NTC tests are
    ''' still tried. A return of -1 means nothing matched.
    ''' </summary>
    Public Function ControlloNormaMat(ByVal msg As MideVan.IMsgEsecuzione) As Integer

        If PL5_DM_ok And PL4_DM_SLU_ok Then
            msg.MsgAscoltatore.Messaggio("Scelto Decreto Ministeriale, verifiche SLU", g_dp.TitoloProg, MideVan.Msg.TipoMessaggio.Alto)
            Return 1
        ElseIf PL5_DM_ok And PL4_DM_TA_ok Then
            msg.MsgAscoltatore.Messaggio("Scelto Decreto Ministeriale, verifiche TA", g_dp.TitoloProg, MideVan.Msg.TipoMessaggio.Alto)
            Return 1
        ElseIf PL5_EC_ok Then
            msg.MsgAscoltatore.Messaggio("Scelto Eurocodici, verifiche SLU", g_dp.TitoloProg, MideVan.Msg.TipoMessaggio.Alto)
            Return 1
        ElseIf PL5_NTC_ok Then
            msg.MsgAscoltatore.Messaggio("Scelto NTC 08, verifiche SLU", g_dp.TitoloProg, MideVan.Msg.TipoMessaggio.Alto)
            Return 1
        End If

        msg.ErrAscoltatore.Errore("Norma o Materiali(Verifiche) non definiti, impossibile eseguire l'analisi ", g_dp.TitoloProg, MideVan.Err.LivelloErrore.Basso)
        Return -1

    End Function

    ''' <summary>
    ''' intpt indexes the type-specific PL1_pl_quad_ or PL1_pl_rett_ arrays for entry i. Entries
    ''' typed nessuno are marked pm_calcolato = False and skipped.
    ''' </summary>
    Public Sub VerificheDati(ByVal msg As MideVan.IMsgEsecuzione)

        Dim i As Integer, intpt As Integer
        Dim tp As tipo_plinto

        For i = 0 To PL1_n_plinti - 1

            If PL1_tipo_plinto(i) = Module1_plt.tipo_plinto.nessuno Then
                PL9_ver(i).pm_calcolato = False
                Continue For
            End If

            tp = PL1_tipo_plinto(i)
            intpt = PL1_puntat_plinto(i)

            PL9_ver(i).pm_Aeff = AreaPlinto(i)

            ' Only quadrato and rettangolare set the _cp fields; any other type leaves them
            ' unchanged. B widens x and A widens y. For example, with the magr flag set, B = 2.0,
            ' largh = 0.3 and spess = 0.1 give pm_b_x_cp = 2.0 + 0.1 * 2 = 2.2. Without the flag,
            ' magrS_largh is added on each side instead.
            Select Case tp

                Case Module1_plt.tipo_plinto.quadrato
                    If PL1_pl_quad_magr(intpt) = True Then
                        PL9_ver(i).pm_b_x_cp = PL1_pl_quad_B(intpt) + Math.Min(PL1_pl_quad_magr_largh(intpt), PL1_pl_quad_magr_spess(intpt)) * 2
                        PL9_ver(i).pm_b_y_cp = PL1_pl_quad_A(intpt) + Math.Min(PL1_pl_quad_magr_largh(intpt), PL1_pl_quad_magr_spess(intpt)) * 2
                    Else
                        PL9_ver(i).pm_b_x_cp = PL1_pl_quad_B(intpt) + PL1_pl_quad_magrS_largh(intpt) * 2
                        PL9_ver(i).pm_b_y_cp = PL1_pl_quad_A(intpt) + PL1_pl_quad_magrS_largh(intpt) * 2
                    End If
                    PL9_ver(i).pm_Aeff_cp = PL9_ver(i).pm_b_x_cp * PL9_ver(i).pm_b_y_cp

                Case Module1_plt.tipo_plinto.rettangolare
                    If PL1_pl_rett_magr(intpt) = True Then
                        PL9_ver(i).pm_b_x_cp = PL1_pl_rett_B(intpt) + Math.Min(PL1_pl_rett_magr_largh(intpt), PL1_pl_rett_magr_spess(intpt)) * 2
                        PL9_ver(i).pm_b_y_cp = PL1_pl_rett_A(intpt) + Math.Min(PL1_pl_rett_magr_largh(intpt), PL1_pl_rett_magr_spess(intpt)) * 2
                    Else
                        PL9_ver(i).pm_b_x_cp = PL1_pl_rett_B(intpt) + PL1_pl_rett_magrS_largh(intpt) * 2
                        PL9_ver(i).pm_b_y_cp = PL1_pl_rett_A(intpt) + PL1_pl_rett_magrS_largh(intpt) * 2
                    End If
                    PL9_ver(i).pm_Aeff_cp = PL9_ver(i).pm_b_x_cp * PL9_ver(i).pm_b_y_cp

            End Select

            ' These fields are filled for every type that is not nessuno, whatever branch ran
            ' above.
            PL9_ver(i).pm_Aeff_Magr = AreaPlinto_Magr(i)

            TrovaParametriDaStrato(i, msg)

            PL9_ver(i).pm_vp = VerticiPlinto(i, False)
            PL9_ver(i).pm_vp_magr = VerticiPlinto_Magrone(i, False, False)
            PL9_ver(i).pm_vp_pali = CentriPali(i)

            PL9_ver(i).pm_calcolato = True
        Next

        ' Runs once after the loop, not once per entry.
        VerificaSnellezza(msg)

    End Sub

    ''' <summary>
    ''' Returns 1 when load case icas has a type accepted for geotechnical checks under the selected
    ''' norm, otherwise 0. PL5_DM_ok alone picks the outer branch, so with DM set and no PL4 flag
    ''' the result is 0 even if EC or NTC is set. Under DM with SLU this accepts Rara, whereas the
    ''' structural version accepts SLU.
    ''' </summary>
    Public Function VerificheDati_SLU_TA_Geo(ByVal msg As MideVan.IMsgEsecuzione, ByVal icas As Integer) As Integer

        If PL5_DM_ok Then
            If PL4_DM_TA_ok Then
                If PL2_cascar_tipo(icas) = tipo_cas.Tens_Amm Then
                    Return 1
                Else
                    Return 0
                End If
            ElseIf PL4_DM_SLU_ok Then
                If PL2_cascar_tipo(icas) = tipo_cas.Rara Then
                    Return 1
                Else
                    Return 0
                End If
            End If
        Else
            If PL5_EC_ok Then
                If PL2_cascar_tipo(icas) = tipo_cas.SLU_TU_GeoA1 Or PL2_cascar_tipo(icas) = tipo_cas.SLU_TU_GeoA2 Or PL2_cascar_tipo(icas) = tipo_cas.SLU_GEO Then
                    Return 1
                Else
                    Return 0
                End If
            ElseIf PL5_NTC_ok Then
                If PL2_cascar_tipo(icas) = tipo_cas.SLU_GEO Or PL2_cascar_tipo(icas) = tipo_cas.SLU Then
                    Return 1
                Else
                    Return 0
                End If
            End If
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Mirrors VerificheDati_SLU_TA_Geo but with the structural case types. For example, under EC
    ''' an SLU case gives 1 here and 0 in the geotechnical version.
    ''' </summary>
    Public Function VerificheDati_SLU_TA_Str(ByVal msg As MideVan.IMsgEsecuzione, ByVal icas As Integer) As Integer

        If PL5_DM_ok Then
            If PL4_DM_TA_ok Then
                If PL2_cascar_tipo(icas) = tipo_cas.Tens_Amm Then
                    Return 1
                Else
                    Return 0
                End If
            ElseIf PL4_DM_SLU_ok Then
                If PL2_cascar_tipo(icas) = tipo_cas.SLU Then
                    Return 1
                Else
                    Return 0
                End If
            End If
        Else
            If PL5_EC_ok Then
                If PL2_cascar_tipo(icas) = tipo_cas.SLU Then
                    Return 1
                Else
                    Return 0
                End If
            ElseIf PL5_NTC_ok Then
                If PL2_cascar_tipo(icas) = tipo_cas.SLU Or PL2_cascar_tipo(icas) = tipo_cas.SLU_GEO Then
                    Return 1
                Else
                    Return 0
                End If
            End If
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Sets each result group to "not computed": the flags go False, the indices go to -1 and the
    ''' sizes go to 0. The safety factors go to NegativeInfinity and the settlements go to
    ''' PositiveInfinity.
    ''' </summary>
    Public Sub PiallaVerificheGeo()

        Dim i As Integer, l As Integer, v As Integer

        For i = 0 To PL1_n_plinti - 1

            PL9_ver(i).pb_calcolata = False
            PL9_ver(i).pb_basr = 0
            PL9_ver(i).pb_altr = 0
            PL9_ver(i).pb_Arid = 0
            PL9_ver(i).pb_q_app = 0
            PL9_ver(i).pb_ic = -1
            PL9_ver(i).pb_is = -1

            PL9_ver(i).cp_calcolata = False
            PL9_ver(i).cp_basr = 0
            PL9_ver(i).cp_altr = 0
            PL9_ver(i).cp_Arid = 0
            PL9_ver(i).cp_q_lim_d = 0
            PL9_ver(i).cp_q_lim_nd = 0
            PL9_ver(i).cp_q_app = 0
            PL9_ver(i).cp_fs = Double.NegativeInfinity
            PL9_ver(i).cp_ic = -1
            PL9_ver(i).cp_is = -1

            PL9_ver(i).ced_calcolati = False
            PL9_ver(i).ced_bas = 0
            PL9_ver(i).ced_lun = 0
            PL9_ver(i).ced_cedim = Double.PositiveInfinity
            PL9_ver(i).ced_cedimlt = Double.PositiveInfinity
            PL9_ver(i).ced_interp = False
            PL9_ver(i).ced_ic = -1
            PL9_ver(i).ced_is = -1

            PL9_ver(i).sc_calcolati = False
            PL9_ver(i).sc_Happ = 0
            PL9_ver(i).sc_Hlim = 0
            PL9_ver(i).sc_fs = Double.NegativeInfinity
            PL9_ver(i).sc_ic = -1
            PL9_ver(i).sc_is = -1

            ' Entries for which PuntoMagliaSuPali is False keep their ris_cp_pal_ values. The
            ' other entries reset one slot per pile, using the pile count for their type.
            If PuntoMagliaSuPali(i) = False Then Continue For

            Select Case PL1_tipo_plinto(i)

                Case tipo_plinto.quadrato

                    For l = 0 To PL10_quad_num_paliplinto(PL1_puntat_plinto(i)) - 1

                        ris_cp_pal_Fs(i, l) = -1
                        ris_cp_pal_N(i, l) = -1
                        ris_cp_pal_Qc(i, l) = -1
                        ris_cp_pal_Qt(i, l) = -1
                        ris_cp_pal_ic(i, l) = -1
                        ris_cp_pal_is(i, l) = -1

                    Next

                Case tipo_plinto.rettangolare

                    For v = 0 To PL10_rett_num_paliplinto(PL1_puntat_plinto(i)) - 1

                        ris_cp_pal_Fs(i, v) = -1
                        ris_cp_pal_N(i, v) = -1
                        ris_cp_pal_Qc(i, v) = -1
                        ris_cp_pal_Qt(i, v) = -1
                        ris_cp_pal_ic(i, v) = -1
                        ris_cp_pal_is(i, v) = -1

                    Next

            End Select

        Next

    End Sub


End Module

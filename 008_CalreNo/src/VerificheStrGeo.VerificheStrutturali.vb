' Runs the structural verification of every plinth in the model and then, when a code with its
' seismic flag is active, the reinforcement calculation of the connecting beams between plinths.
' It stops with an error if reinforcement is missing, if there are no load cases, or if
' VerificheDati_SLU_TA_Str rejects every case. For each plinth it resizes the per-case result
' arrays in PL9_ver, computes pile stresses for every case and sub-case, and on suitable cases
' runs the flexure, bicchiere and punching calculations, reporting four section results. It then
' derives pile maxima and minima, vertex settlements, per-pile-type maxima and pile bearing
' capacity through ProGeo.ModPortaPal into the ris_cp_pal_* arrays. All data lives in shared
' module state (PL1_*, PL2_*, PL9_ver, PL10_*, PL11_*), and each phase reads what the earlier
' phases stored, so their order must be kept.
Imports MideVan.Calcoli
Imports MideVan.ProGeo
Imports MideVan

Partial Module VerificheStrGeo

    Public Sub VerificheStrutturali(ByVal msg As IMsgEsecuzione)

        ' Guard clauses report through msg.ErrAscoltatore and leave at once, so none of the
        ' module's result arrays is touched when the input is incomplete.
        If Not armOk Then
            msg.ErrAscoltatore.Errore("L'armatura non è stata definita, l'analisi strutturale non può essere completata.", g_dp.TitoloProg(), 0)   'gestione errore
            Exit Sub
        End If
        If PL2_cascar_num = 0 Then
            msg.ErrAscoltatore.Errore("Creare almeno un caso di carico.", g_dp.TitoloProg(), 1)   'gestione errore
            Exit Sub
        End If

        ' hh, mm, pp, nn and tt are filled by SollTotali for each sub-case and passed on unchanged
        ' to CalcoloSollPali.
        Dim i, j As Integer
        Dim hh, mm, pp, nn, tt As Double
        Dim fsen As Double
        Dim n_caso As Double


        ' k first counts load cases that VerificheDati_SLU_TA_Str rejects by returning 0. The same
        ' variable is later reused as a loop index.
        Dim k As Integer = 0
        Dim i_inizio As Integer = 0
        For i = i_inizio To PL2_cascar_num - 1              'creazione contatore che verifica dati utili per verifica sul numero dei casi di carico
            If (VerificheDati_SLU_TA_Str(msg, i) = 0) Then  'se un caso non è adatto alla verifica allora lo sommo al contatore
                k = k + 1
            End If
        Next


        ' The run aborts only if every case was rejected. For example, with 3 cases of which 2
        ' return 0, k = 2 is not equal to 3, so the verification goes on with the remaining case.
        If k = PL2_cascar_num Then  'se il contatore è uguale al numero di casi di carico sul sistema di plinti esco e faccio perdere la verifica in corso
            msg.ErrAscoltatore.Errore("Nessun Caso di carico adatto per la verifica impostata [str]. (Controllare congruenza Casi-Materiali)", g_dp.TitoloProg, 1)
            Exit Sub
        End If

        For i = 0 To PL1_n_plinti - 1
            ' Per-plinth state is reset before anything is computed. Plinths of type nessuno
            ' therefore end with Nothing arrays, flex_calcolata False and primoCasoUtileStr -1,
            ' rather than keeping results from an earlier run.
            PL9_ver(i).flex_calcolata = False
            PL9_ver(i).primoCasoUtileStr = -1


            PL9_ver(i).pali_calc = Nothing
            PL9_ver(i).pali_Norm = Nothing
            PL9_ver(i).pali_Momx = Nothing
            PL9_ver(i).pali_Momy = Nothing
            PL9_ver(i).pali_Tagx = Nothing
            PL9_ver(i).pali_Tagy = Nothing

            If PL1_tipo_plinto(i) <> tipo_plinto.nessuno Then
                ' If the plinth type is neither quadrato nor rettangolare, np_mag stays 0, and the
                ' pile arrays below get a single pile index.
                Dim np_mag As Integer = 0   'maglia del plinto alla quale il palo appartiene
                Dim puntat_plinto As Integer = PL1_puntat_plinto(i)


                Select Case PL1_tipo_plinto(i)
                    Case tipo_plinto.quadrato
                        np_mag = PL10_quad_num_paliplinto(puntat_plinto)
                    Case tipo_plinto.rettangolare
                        np_mag = PL10_rett_num_paliplinto(puntat_plinto)
                End Select


                ' ReDim takes upper bounds, so each array spans load cases 0 to PL2_cascar_num,
                ' sub-cases 0 to 128 and piles 0 to np_mag. The sub-case bound is fixed at MAX_SEST
                ' whatever PL2_cascar_numQuint holds. With 3 load cases and 4 piles, pali_calc has
                ' 4 × 129 × 5 elements.
                ReDim PL9_ver(i).pali_calc(PL2_cascar_num, MAX_SEST, np_mag)
                ReDim PL9_ver(i).pali_Norm(PL2_cascar_num, MAX_SEST, np_mag)
                ReDim PL9_ver(i).pali_Momx(PL2_cascar_num, MAX_SEST, np_mag)
                ReDim PL9_ver(i).pali_Momy(PL2_cascar_num, MAX_SEST, np_mag)
                ReDim PL9_ver(i).pali_Tagx(PL2_cascar_num, MAX_SEST, np_mag)
                ReDim PL9_ver(i).pali_Tagy(PL2_cascar_num, MAX_SEST, np_mag)


                ' These extremum arrays have no pile dimension, so they hold one value per case
                ' and sub-case for the whole plinth.
                ReDim PL9_ver(i).pali_NMax_sz(PL2_cascar_num, MAX_SEST)
                ReDim PL9_ver(i).pali_Nmin_sz(PL2_cascar_num, MAX_SEST)
                ReDim PL9_ver(i).pali_TxMax_sx(PL2_cascar_num, MAX_SEST)
                ReDim PL9_ver(i).pali_Txmin_sx(PL2_cascar_num, MAX_SEST)
                ReDim PL9_ver(i).pali_TyMax_sy(PL2_cascar_num, MAX_SEST)
                ReDim PL9_ver(i).pali_Tymin_sy(PL2_cascar_num, MAX_SEST)
                ReDim PL9_ver(i).pali_MxMax_rx(PL2_cascar_num, MAX_SEST)
                ReDim PL9_ver(i).pali_Mxmin_rx(PL2_cascar_num, MAX_SEST)
                ReDim PL9_ver(i).pali_MyMax_ry(PL2_cascar_num, MAX_SEST)
                ReDim PL9_ver(i).pali_Mymin_ry(PL2_cascar_num, MAX_SEST)


                ' pali_ced_vert gets four elements, with indices 0 to 3.
                ReDim PL9_ver(i).pali_ced_vert(3)


                ' Pile stresses are computed for every sub-case of every load case, before the
                ' suitability check below. Rejected cases therefore still fill pali_calc and the
                ' related arrays that CalcolaMaxMinSollPali reads later.
                For j = 0 To PL2_cascar_num - 1
                    For k = 0 To PL2_cascar_numQuint(j) - 1
                        Call SollTotali(j, k, i, 3, hh, mm, pp, nn, tt)
                        CalcoloSollPali(msg, i, hh, mm, pp, nn, tt, j, k)   'calcolo delle sollecitazioni sui pali
                    Next

                    ' The first case that returns 1 becomes primoCasoUtileStr and seeds the
                    ' maximum search below. A return of 0 skips the flexure and punching part for
                    ' this case. Any other return value goes ahead without setting
                    ' primoCasoUtileStr.
                    If VerificheDati_SLU_TA_Str(msg, j) = 1 Then
                        If PL9_ver(i).primoCasoUtileStr < 0 Then
                            PL9_ver(i).primoCasoUtileStr = j
                        End If
                    ElseIf VerificheDati_SLU_TA_Str(msg, j) = 0 Then
                        Continue For
                    End If

                    For k = 0 To PL2_cascar_numQuint(j) - 1

                        ' n_caso is the axial load of sub-case k on plinth i. It is passed on to
                        ' the punching calculation.
                        n_caso = PL2_cascar_N(j, k, i)
                        fsen = 0.0
                        ' final and fsen_lim restart at zero for each sub-case. When the bicchiere
                        ' is not rastremato they stay at 0, and the check below then marks the
                        ' sub-case as satisfied.
                        Dim final As Double = 0.0
                        Dim fsen_lim As Double = 0.0

                        ' The h and m loops give four combinations, so both flexure routines run
                        ' four times per sub-case. CalcolaBicchieri runs once per h, that is twice
                        ' per sub-case.
                        For h As Integer = 0 To 1
                            For m As Integer = 0 To 1
                                CalcoloPlintoFlessione(i, h, m, j, k)
                                CalcoloSMagroneFlessione(i, h, m, j, k)
                            Next

                            If PL1_tipo_bicch(i) = tipo_bicch.rastremato Then
                                CalcolaBicchieri(i, j, k, h, fsen, fsen_lim)
                                ' final adds up fsen from both h passes, while fsen_lim keeps only
                                ' the value from the last pass (h = 1). For example, fsen values
                                ' of 0.3 and 0.5 give final = 0.8, which is compared with the
                                ' second limit.
                                final = final + fsen
                            End If

                        Next

                        'controlli di verifica necessari x il giudizio globale sezione plinto

                        If j = PL9_ver(i).primoCasoUtileStr And k = 0 Then
                            If final > fsen_lim Then
                                PL9_ver(i).bc_ver_pil_aferminpil_ok = False
                            Else
                                PL9_ver(i).bc_ver_pil_aferminpil_ok = True
                            End If
                            PL9_ver(i).bc_ver_pil_aferminpil = final
                            PL9_ver(i).bc_ver_pil_aferminpil_ic = j
                            PL9_ver(i).bc_ver_pil_aferminpil_is = k
                        Else
                            ' A new maximum also recomputes the _ok flag against that sub-case's
                            ' own limit. The flag therefore always describes the stored maximum
                            ' and not the worst ratio seen.
                            If final > PL9_ver(i).bc_ver_pil_aferminpil Then
                                If final > fsen_lim Then
                                    PL9_ver(i).bc_ver_pil_aferminpil_ok = False
                                Else
                                    PL9_ver(i).bc_ver_pil_aferminpil_ok = True
                                End If
                                PL9_ver(i).bc_ver_pil_aferminpil = final
                                PL9_ver(i).bc_ver_pil_aferminpil_ic = j
                                PL9_ver(i).bc_ver_pil_aferminpil_is = k
                            End If
                        End If

                        ' flex_calcolata becomes True as soon as one sub-case of a suitable case
                        ' has been processed. It stays False for plinths where every case was
                        ' rejected.
                        PL9_ver(i).flex_calcolata = True
                        CalcoloPlintoPunzonamento(i, n_caso, j, k)

                        Dim testo_massimi As String

                        ''''''''''''''''x_sx
                        testo_massimi = String.Format("{0}, caso {1}-{2} (x_sx):", NomePuntoMaglia(i), j + 1, k + 1)
                        ' Placeholder {4} (negative resisting moment) is placed before {2} in the
                        ' text, so the arguments are not in display order. The safety factor is
                        ' rounded to 2 decimals and then printed with N3, so 1.23456 appears as
                        ' 1.230.
                        testo_massimi = testo_massimi + String.Format("Momento agente = {0:N2}, Momento resistente pos.= {1:N2},Momento resistente neg.= {4:N2}, Fattore di Sicurezza = {2:N3}, Coord sezione = {3:N1}", Math.Round(PL9_ver(i).momag_x_sx, 2), Math.Round(PL9_ver(i).momres_x_sx_pos, 2), Math.Round(PL9_ver(i).flex_mom_fs_x_sx, 2), Math.Round(PL9_ver(i).xsez_x_sxMom, 2), Math.Round(PL9_ver(i).momres_x_sx_neg, 2))
                        ' Each suitable sub-case sends four messages, one per section (x_sx, x_dx,
                        ' y_sx, y_dx). Each message reads the values that PL9_ver(i) holds at that
                        ' moment.
                        msg.MsgAscoltatore.Messaggio(testo_massimi, g_dp.TitoloProg(), 1)

                        '''''''''x_dx
                        testo_massimi = String.Format("{0}, caso {1}-{2} (x_dx):", NomePuntoMaglia(i), j + 1, k + 1)
                        testo_massimi = testo_massimi + String.Format("Momento agente = {0:N2}, Momento resistente pos.= {1:N2},Momento resistente neg.= {4:N2}, Fattore di Sicurezza = {2:N3}, Coord sezione = {3:N1}", Math.Round(PL9_ver(i).momag_x_dx, 2), Math.Round(PL9_ver(i).momres_x_dx_pos, 2), Math.Round(PL9_ver(i).flex_mom_fs_x_dx, 2), Math.Round(PL9_ver(i).xsez_x_dxMom, 2), Math.Round(PL9_ver(i).momres_x_dx_neg, 2))
                        msg.MsgAscoltatore.Messaggio(testo_massimi, g_dp.TitoloProg(), 1)

                        '''''''''y_sx
                        testo_massimi = String.Format("{0}, caso {1}-{2} (y_sx):", NomePuntoMaglia(i), j + 1, k + 1)
                        testo_massimi = testo_massimi + String.Format("Momento agente = {0:N2}, Momento resistente pos.= {1:N2},Momento resistente neg.= {4:N2}, Fattore di Sicurezza = {2:N3}, Coord sezione = {3:N1}", Math.Round(PL9_ver(i).momag_y_sx, 2), Math.Round(PL9_ver(i).momres_y_sx_pos, 2), Math.Round(PL9_ver(i).flex_mom_fs_y_sx, 2), Math.Round(PL9_ver(i).xsez_y_sxMom, 2), Math.Round(PL9_ver(i).momres_y_sx_neg, 2))
                        msg.MsgAscoltatore.Messaggio(testo_massimi, g_dp.TitoloProg(), 1)

                        '''''''y_dx
                        testo_massimi = String.Format("{0}, caso {1}-{2} (y_dx):", NomePuntoMaglia(i), j + 1, k + 1)
                        testo_massimi = testo_massimi + String.Format("Momento agente = {0:N2}, Momento resistente pos.= {1:N2},Momento resistente neg.= {4:N2}, Fattore di Sicurezza = {2:N3}, Coord sezione = {3:N1}", Math.Round(PL9_ver(i).momag_y_dx, 2), Math.Round(PL9_ver(i).momres_y_dx_pos, 2), Math.Round(PL9_ver(i).flex_mom_fs_y_dx, 2), Math.Round(PL9_ver(i).xsez_y_dxMom, 2), Math.Round(PL9_ver(i).momres_y_dx_neg, 2))
                        msg.MsgAscoltatore.Messaggio(testo_massimi, g_dp.TitoloProg(), 1)

                    Next
                Next
            End If
        Next


        ' This runs only after every plinth has its pali_* arrays filled. It takes each pile of
        ' each quadrato or rettangolare plinth in turn and skips every other plinth type.
        For j = 0 To PL1_n_plinti - 1

            Select Case PL1_tipo_plinto(j)

                Case tipo_plinto.quadrato
                    For k = 0 To PL10_quad_num_paliplinto(PL1_puntat_plinto(j)) - 1
                        CalcolaMaxMinSollPali(j, k)        'esamina ogni caso di carico su un plinto e calcola le sollecitazioni per i pali che lo costituiscono
                    Next

                Case tipo_plinto.rettangolare
                    For k = 0 To PL10_rett_num_paliplinto(PL1_puntat_plinto(j)) - 1
                        CalcolaMaxMinSollPali(j, k)        'esamina ogni caso di carico su un plinto e calcola le sollecitazioni per i pali che lo costituiscono
                    Next
            End Select

        Next


        ' CalcolaCedimentiVerticiPlintoPali runs after the maxima and minima have been computed
        ' for all plinths.
        Call CalcolaCedimentiVerticiPlintoPali()


        ' This gathers the indices of the plinths for which PuntoMagliaSuPali is True.
        ' CalcolaMassimeSoll_xTipoPalo then works on the same set for each pile type.
        Dim temp_p_m_so As New SdaVetInteri


        'copia dei diversi punti maglia sui quali è stata effettuata la scelta
        For i = 0 To PL1_n_plinti - 1
            If PuntoMagliaSuPali(i) = True Then

                temp_p_m_so.Aggiungi(i)
            End If
        Next

        ' Pile types are counted separately from plinths, from 0 to PL10_pal_num - 1.
        For j = 0 To PL10_pal_num - 1
            Call CalcolaMassimeSoll_xTipoPalo(temp_p_m_so.ToArray, j)
        Next

        Dim pt_pl, np As Integer    'pt_pl: puntatore ai pali dei diversi punti maglia, np: indice dei pali che costituiscono il punto maglia
        Dim fsp As Double               'fattore di sicurezza palo


        'calcolo della condizione più gravosa della sollecitazione assiale(positivo o negativo) sul palo per ogni punto maglia
        For j = 0 To PL1_n_plinti - 1
            ' Bearing capacity is evaluated only for plinths on piles. pt_pl maps the plinth's
            ' local pile index k to a global pile through the quadrato or rettangolare pointer
            ' table.
            If PuntoMagliaSuPali(j) = True Then
                np = 0                  'inizializzazione del punt. all'indice dei pali
                pt_pl = 0               'inizializzazione puntat al palo
                fsp = 0.0
                Select Case PL1_tipo_plinto(j)

                    Case tipo_plinto.quadrato
                        For k = 0 To PL10_quad_num_paliplinto(PL1_puntat_plinto(j)) - 1
                            pt_pl = PL10_quad_puntat_palo(PL1_puntat_plinto(j), k)

                            ' A new ModPortaPal is created for each pile, so no results carry over
                            ' from one pile to the next.
                            Dim r As New ProGeo.ModPortaPal

                            ' If ImpostaPortaPalo fails, the whole routine exits. The remaining
                            ' piles, the beam calculation and the RelazioneOk flag are all
                            ' skipped.
                            If Not ImpostaPortaPalo(r, j, pt_pl, k) Then
                                Exit Sub
                            End If

                            ' If Calcola returns False, the ris_cp_pal_* entries for this pile
                            ' keep their previous contents.
                            If r.Calcola(MideVan.Err.PattumieraErroriEsteso) Then
                                ' Of the two result sets (index 0 and 1), the one with the smaller
                                ' safety factor is kept, together with its matching Qc, Qt and
                                ' axial load. For example, Fs values of 2.4 and 1.8 store 1.8 and
                                ' the data at index 1. On a tie, index 0 is used.
                                If r.Risultati.VerCapPorFs(0, 0) <= r.Risultati.VerCapPorFs(1, 0) Then
                                    fsp = r.Risultati.VerCapPorFs(0, 0)
                                    ris_cp_pal_Fs(j, k) = Math.Round(fsp, 2)
                                    ris_cp_pal_Qc(j, k) = r.Risultati.PortQtc(0)
                                    ris_cp_pal_Qt(j, k) = r.Risultati.PortQtt(0)
                                    ' The axial load is stored with its sign reversed.
                                    ris_cp_pal_N(j, k) = -r.Risultati.VerSolNor(0, 0)
                                    ' The case and sub-case come from z_pali_Nmax_c and
                                    ' z_pali_Nmax_s in both branches, so they do not depend on
                                    ' which index was chosen.
                                    ris_cp_pal_ic(j, k) = PL9_ver(j).z_pali_Nmax_c(k)
                                    ris_cp_pal_is(j, k) = PL9_ver(j).z_pali_Nmax_s(k)
                                Else
                                    fsp = r.Risultati.VerCapPorFs(1, 0)
                                    ris_cp_pal_Fs(j, k) = Math.Round(fsp, 2)
                                    ris_cp_pal_Qc(j, k) = r.Risultati.PortQtc(1)
                                    ris_cp_pal_Qt(j, k) = r.Risultati.PortQtt(1)
                                    ris_cp_pal_N(j, k) = -r.Risultati.VerSolNor(1, 0)
                                    ris_cp_pal_ic(j, k) = PL9_ver(j).z_pali_Nmax_c(k)
                                    ris_cp_pal_is(j, k) = PL9_ver(j).z_pali_Nmax_s(k)
                                End If
                            End If

                        Next

                    ' This branch repeats the quadrato logic using the rettangolare pile tables.
                    Case tipo_plinto.rettangolare
                        For k = 0 To PL10_rett_num_paliplinto(PL1_puntat_plinto(j)) - 1
                            pt_pl = PL10_rett_puntat_palo(PL1_puntat_plinto(j), k)

                            Dim r As New ProGeo.ModPortaPal

                            If Not ImpostaPortaPalo(r, j, pt_pl, k) Then
                                Exit Sub
                            End If

                            If r.Calcola(MideVan.Err.PattumieraErroriEsteso) Then
                                If r.Risultati.VerCapPorFs(0, 0) <= r.Risultati.VerCapPorFs(1, 0) Then
                                    fsp = r.Risultati.VerCapPorFs(0, 0)
                                    ris_cp_pal_Fs(j, k) = Math.Round(fsp, 2)
                                    ris_cp_pal_Qc(j, k) = r.Risultati.PortQtc(0)
                                    ris_cp_pal_Qt(j, k) = r.Risultati.PortQtt(0)
                                    ris_cp_pal_N(j, k) = -r.Risultati.VerSolNor(0, 0)
                                    ris_cp_pal_ic(j, k) = PL9_ver(j).z_pali_Nmax_c(k)
                                    ris_cp_pal_is(j, k) = PL9_ver(j).z_pali_Nmax_s(k)
                                Else
                                    fsp = r.Risultati.VerCapPorFs(1, 0)
                                    ris_cp_pal_Fs(j, k) = Math.Round(fsp, 2)
                                    ris_cp_pal_Qc(j, k) = r.Risultati.PortQtc(1)
                                    ris_cp_pal_Qt(j, k) = r.Risultati.PortQtt(1)
                                    ris_cp_pal_N(j, k) = -r.Risultati.VerSolNor(1, 0)
                                    ris_cp_pal_ic(j, k) = PL9_ver(j).z_pali_Nmax_c(k)
                                    ris_cp_pal_is(j, k) = PL9_ver(j).z_pali_Nmax_s(k)
                                End If
                            End If

                        Next
                End Select
            End If
        Next

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''' calcolo delle armature delle travi di collegamento   ''''
        '''''''' se il calcolo sismico è stato richiesto                ''''''''''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim stringa As String = ""

        ' Only the first code whose design flag and seismic flag are both set is used (DM, then
        ' EC, then NTC). When none matches, the beam calculation is skipped and the routine ends
        ' normally.
        If PL5_DM_ok And PL11_Sisma_DM_OK Then              'verifica delle travi secondo il Decreto Ministeriale 11.3.88
            stringa = ""

            ' Choosing grade 6 ends the routine here, before the final message and before
            ' RelazioneOk is set.
            If PL11_Sisma_DM_Grado = Sisma_DM_grado.grado_6 Then        'se è scelto il grado S=6 le verifiche vengono tralasciate
                stringa = "E' stato scelto il Grado di sismicità S=6, non è necessario immettere travi di collegamento per il sisma."
                msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 4)
                Exit Sub
            End If

            ' Every beam-related early exit sends its message at level 4 and returns before
            ' RelazioneOk is set.
            If TraviUtilizzate() = 0.0 Then         'se non ci sono travi di collegamento le verifiche vengono tralasciate
                stringa = "Attenzione, se non si inseriscono travi di collegamento è necessario verificare gli spostamenti orizzontali relativi del terreno tra i singoli plinti!"
                msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 4)
                Exit Sub
            Else
                If ControllaTraviSisma() = False Then
                    stringa = "Alcuni plinti non sono collegati da travi, calcolo delle travi di collegamento per verifica sismica non eseguita."
                    msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 4)
                    Exit Sub
                Else
                    stringa = "Tutti i plinti sono collegati da almeno una trave, si procede con la verifica sotto sisma delle travi di collegamento"
                    msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 1)

                    Dim p0_trave, p1_trave As Integer
                    Dim MxM As Double
                    Dim tipotrave As tipo_trave

                    For i = 0 To PL1_n_travi - 1            'per tutti i tipi di collegamento presenti si procede all'armatura della trave
                        If PL1_tipo_trave(i) <> tipo_trave.nessuno Then

                            p0_trave = PL1_p0_trave(i)
                            p1_trave = PL1_p1_trave(i)

                            ' Under DM, CalcolaMaxNorm_DM produces MxM, which goes in the sixth
                            ' argument of CalcoloArmTraveColl. The EC and NTC slots are passed as
                            ' 0.
                            Call CalcolaMaxNorm_DM(p0_trave, p1_trave, MxM)

                            tipotrave = PL1_tipo_trave(i)

                            Call CalcoloArmTraveColl(msg, tipotrave, i, p0_trave, p1_trave, MxM, 0, 0)
                        End If
                    Next
                End If
                ' This message is reached only when ControllaTraviSisma succeeded, because the
                ' other path has already exited.
                stringa = "Calcolo travi eseguito."
                msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 1)
            End If

        ElseIf PL5_EC_ok And PL11_Sisma_EC_OK Then              'verifica delle travi secondo l'euro codice

            stringa = ""

            ' The EC branch has no grade or zone exemption. It checks only that beams exist and
            ' that every plinth is connected.
            If TraviUtilizzate() = 0.0 Then
                stringa = "Attenzione, se non si inseriscono travi di collegamento è necessario verificare gli spostamenti orizzontali relativi del terreno tra i singoli plinti!"
                msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 4)
                Exit Sub
            Else
                If ControllaTraviSisma() = False Then
                    stringa = "Alcuni plinti non sono collegati da travi, calcolo delle travi di collegamento per verifica sismica non eseguita."
                    msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 4)
                    Exit Sub
                Else
                    stringa = "Tutti i plinti sono collegati da almeno una trave, si procede con la verifica sotto sisma delle travi di collegamento"
                    msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 1)

                    Dim p0_trave, p1_trave As Integer
                    Dim VxM As Double
                    Dim tipotrave As tipo_trave

                    For i = 0 To PL1_n_travi - 1            'per tutti i tipi di collegamento presenti si procede all'armatura della trave
                        If PL1_tipo_trave(i) <> tipo_trave.nessuno Then

                            p0_trave = PL1_p0_trave(i)
                            p1_trave = PL1_p1_trave(i)

                            ' Under EC, the value from CalcolaMaxTag_EC goes in the seventh
                            ' argument, and the DM and NTC slots are 0.
                            Call CalcolaMaxTag_EC(p0_trave, p1_trave, VxM)

                            tipotrave = PL1_tipo_trave(i)

                            Call CalcoloArmTraveColl(msg, tipotrave, i, p0_trave, p1_trave, 0, VxM, 0)
                        End If
                    Next
                    stringa = "Calcolo travi eseguito."
                    msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 1)
                End If
            End If

        ElseIf PL5_NTC_ok And PL11_Sisma_NTC_OK Then
            stringa = ""

            ' Under NTC, zone 4 and then soil type A each end the routine with an informational
            ' message before any beam is checked.
            If PL11_Sisma_NTC_Zona = Sisma_NTC_zona.zona_4 Then        'se è scelta la zona 4 le verifiche vengono tralasciate
                stringa = "E' stato scelta la zona 4, non è necessario immettere travi di collegamento per il sisma."
                msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 4)
                Exit Sub
            End If

            If PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.tipo_A Then        'se è scelto terreno di tipo A le verifiche vengono tralasciate
                stringa = "E' stato scelto terreno di tipo A, non è necessario immettere travi di collegamento per il sisma."
                msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 4)
                Exit Sub
            End If

            If TraviUtilizzate() = 0.0 Then         'se non ci sono travi di collegamento le verifiche vengono tralasciate
                stringa = "Attenzione, se non si inseriscono travi di collegamento è necessario verificare gli spostamenti orizzontali relativi del terreno tra i singoli plinti!"
                msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 4)
                Exit Sub

            Else

                If ControllaTraviSisma() = False Then
                    stringa = "Alcuni plinti non sono collegati da travi, calcolo delle travi di collegamento per verifica sismica non eseguita."
                    msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 4)
                    Exit Sub
                Else
                    stringa = "Tutti i plinti sono collegati da almeno una trave, si procede con la verifica sotto sisma delle travi di collegamento"
                    msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 1)

                    Dim p0_trave, p1_trave As Integer
                    Dim Fa_max As Double
                    Dim tipotrave As tipo_trave

                    For i = 0 To PL1_n_travi - 1            'per tutti i tipi di collegamento presenti si procede all'armatura della trave
                        If PL1_tipo_trave(i) <> tipo_trave.nessuno Then

                            p0_trave = PL1_p0_trave(i)
                            p1_trave = PL1_p1_trave(i)

                            ' Under NTC, Fa_max from CalcolaMaxNorm_NTC goes in the eighth
                            ' argument, and the DM and EC slots are 0.
                            Call CalcolaMaxNorm_NTC(p0_trave, p1_trave, Fa_max)

                            tipotrave = PL1_tipo_trave(i)

                            Call CalcoloArmTraveColl(msg, tipotrave, i, p0_trave, p1_trave, 0, 0, Fa_max)
                        End If
                    Next
                End If
                stringa = "Calcolo travi eseguito."
                msg.MsgAscoltatore.Messaggio(stringa, g_dp.TitoloProg(), 1)
            End If

        End If

        ' This point is reached only when no early exit occurred. RelazioneOk = True therefore
        ' marks a complete run of every phase above.
        msg.MsgAscoltatore.Messaggio("Analisi Strutturale Eseguita", g_dp.TitoloProg(), 1)
        RelazioneOk = True
    End Sub


End Module

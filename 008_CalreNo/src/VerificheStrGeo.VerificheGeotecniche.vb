' Runs the geotechnical checks on the foundation plinths and reports each step through the message
' listener it is given. VerificheGeotecniche walks every plinth, every load case that
' VerificheDati_SLU_TA_Geo accepts, and every combination of that case. For each combination it
' builds a ModIperFond and keeps in PL9_ver the governing bearing pressure, bearing-capacity and
' sliding safety factors, and settlements. VerificaSnellezza calls VerificaTozzoSnello for each
' plinth, then groups plinths by the four tos_ flags, and RisultatiPlintoTozzo reads one of those
' flags back. VerificaVolumi reports plinth sizes and volumes and stores bottom and top steel
' areas in PL9_Volum, checking only the bottom minimum.
#Region "Imports"

Imports MideVan.ProGeo
Imports MideVan
Imports CalreNo.Module1_plt

#End Region

Partial Module VerificheStrGeo


#Region "VerificheGeotecniche"

    ''' <summary>
    ''' Needs at least one load case and at least one case that VerificheDati_SLU_TA_Geo does not
    ''' reject; otherwise it reports an error and returns without setting RelazioneOk.
    ''' </summary>
    Public Sub VerificheGeotecniche(ByVal msg As MideVan.IMsgEsecuzione)

        ' Called before either early exit, so it runs even when the checks stop for missing or
        ' unusable load cases.
        PiallaVerificheGeo()

        If PL2_cascar_num = 0 Then
            msg.ErrAscoltatore.Errore("Creare almeno un caso di carico.", g_dp.TitoloProg)
            Exit Sub
        End If

        Dim i, A, casiScorrettiUO As Integer
        casiScorrettiUO = 0
        ' Counts cases rejected with 0. Example: with 3 cases all returning 0 the count reaches 3,
        ' equals PL2_cascar_num and the run stops; one case returning 1 is enough to go on.
        For i = 0 To PL2_cascar_num - 1
            If VerificheDati_SLU_TA_Geo(msg, i) = 0 Then
                casiScorrettiUO = casiScorrettiUO + 1
            End If
        Next

        If casiScorrettiUO = PL2_cascar_num Then
            ' Caso 1
            msg.ErrAscoltatore.Errore("Nessun Caso di carico adatto per la verifica impostata [geo]. (Controllare congruenza Casi-Materiali)", _
                                        g_dp.TitoloProg)
            Exit Sub
        End If


        'Caso 2
        Dim cedCalcolabile As Boolean = False
        ' Despite the prefix, max_cp_fs and max_sc_fs hold the smallest safety factor seen in the
        ' current combination; both restart at 100 for each combination.
        Dim max_q_app, max_cp_fs, max_sc_fs As Double
        Dim tipoCaso As tipo_cas
        Dim pp, p, V, Qtot, Qpart, basf, altf As Double
        Dim n_p_Ok As Integer

        Dim ModVerifica As Integer
        Dim ll, ok_b_cp, cedBreve, cedLungo As Double
        Dim cedInterp As Boolean

        ' Verifica adeguatezza dati
        ' Verifica solo su plinti, non su bicchieri
        For A = 0 To PL1_n_plinti - 1

            ' -1 means no usable case has been met yet for this plinth; it is reset for every
            ' plinth.
            PL9_ver(A).primoCasoUtileGeo = -1
            ' Plinths of type nessuno get their result flags cleared and no other values written.
            If PL1_tipo_plinto(A) = tipo_plinto.nessuno Then
                PL9_ver(A).pb_calcolata = False
                PL9_ver(A).cp_calcolata = False
                PL9_ver(A).sc_calcolati = False
            Else

                For i = 0 To PL2_cascar_num - 1
                    ' A case returning 1 becomes primoCasoUtileGeo if none was recorded yet, 0
                    ' skips the case, and any other value is still processed but can never become
                    ' primoCasoUtileGeo.
                    tipoCaso = PL2_cascar_tipo(i)
                    '
                    If VerificheDati_SLU_TA_Geo(msg, i) = 1 Then
                        ' OK
                        If PL9_ver(A).primoCasoUtileGeo < 0 Then
                            PL9_ver(A).primoCasoUtileGeo = i
                        End If
                    ElseIf VerificheDati_SLU_TA_Geo(msg, i) = 0 Then
                        ' NON CONGRUENTI
                        Continue For
                    End If

                    ' Each combination of case i is checked on its own; PL2_cascar_numQuint(i)
                    ' gives how many there are.
                    For n_p_Ok = 0 To PL2_cascar_numQuint(i) - 1

                        ' SollTotali fills pp, p, V, Qtot and Qpart for this case, combination and
                        ' plinth; the later calls read these values.
                        Call SollTotali(i, n_p_Ok, A, 3, pp, p, V, Qtot, Qpart)

                        ' A plinth on piles skips the rest of the body, including settlements, for
                        ' every combination, so none of its PL9_ver results are written here,
                        ' though the summary message after the loop is still sent.
                        If PuntoMagliaSuPali(A) Then
                            ' Plinto su pali
                            Continue For
                        End If

                        ' A new model per combination keeps results from earlier combinations out
                        ' of this one.
                        Dim modip As New MideVan.ProGeo.ModIperFond
                        CalcolCapPort3D(modip, A, pp, Qtot, Qpart, p, V, i, n_p_Ok, msg, tipoCaso)

                        max_q_app = 0 : basf = 0 : altf = 0
                        max_cp_fs = 100 : max_sc_fs = 100

                        ModVerifica = 0
                        ' The bits of CasTipoVerificaGeo(0) pick the branches. With CarCompLung
                        ' set, long-term (False) results are read, then non-long-term (True)
                        ' results too if CarCompNonLung is also set, and ModVerifica ends at 0.
                        ' With only CarCompNonLung set it ends at 2. With neither it stays 0 and
                        ' the maxima keep their starting values.
                        If (modip.Dati.CasTipoVerificaGeo(0) And TipoCombTrave1.CarCompLung) = TipoCombTrave1.CarCompLung Then
                            If ModVerifica = 0 Then
                                If modip.Risultati.PresQapp(0, 0, False) > max_q_app Then
                                    max_q_app = modip.Risultati.PresQapp(0, 0, False)
                                    modip.Risultati.PresAreaRidotta(0, 0, False, basf, altf)
                                End If

                                If modip.Risultati.VerCapPorFs(0, 0, False) Is Nothing _
                                OrElse modip.Risultati.VerCapPorFs(0, 0, False) < max_cp_fs Then
                                    ' A missing factor becomes 0.0, the smallest possible, so it
                                    ' always governs over any computed factor.
                                    max_cp_fs = If(modip.Risultati.VerCapPorFs(0, 0, False), 0.0)
                                End If

                                ' When Qtot and Qpart are both zero the sliding factor is held at
                                ' 100 instead of being read from the model.
                                If Qtot = 0 And Qpart = 0 Then
                                    max_sc_fs = 100
                                Else
                                    If modip.Risultati.VerResScoFs(0, 0, False) Is Nothing _
                                    OrElse modip.Risultati.VerResScoFs(0, 0, False) < max_sc_fs Then
                                        max_sc_fs = If(modip.Risultati.VerResScoFs(0, 0, False), 0.0)
                                    End If
                                End If
                                ' 2
                                If (modip.Dati.CasTipoVerificaGeo(0) And TipoCombTrave1.CarCompNonLung) = TipoCombTrave1.CarCompNonLung _
                                AndAlso ModVerifica = 0 Then
                                    ' Second stage when both flags are set. Example: long-term
                                    ' capacity factor 2.5 then non-long-term 1.8 gives 100 → 2.5 →
                                    ' 1.8, so the lower one is kept.
                                    If modip.Risultati.PresQapp(0, 0, True) > max_q_app Then
                                        max_q_app = modip.Risultati.PresQapp(0, 0, True)
                                        modip.Risultati.PresAreaRidotta(0, 0, True, basf, altf)
                                    End If

                                    If modip.Risultati.VerCapPorFs(0, 0, True) Is Nothing _
                                    OrElse modip.Risultati.VerCapPorFs(0, 0, True) < max_cp_fs Then
                                        max_cp_fs = If(modip.Risultati.VerCapPorFs(0, 0, True), 0.0)
                                    End If

                                    If Qtot = 0 And Qpart = 0 Then
                                        max_sc_fs = 100
                                    Else
                                        If modip.Risultati.VerResScoFs(0, 0, True) Is Nothing _
                                        OrElse modip.Risultati.VerResScoFs(0, 0, True) < max_sc_fs Then
                                            max_sc_fs = If(modip.Risultati.VerResScoFs(0, 0, True), 0.0)
                                        End If
                                    End If
                                    ModVerifica = 0
                                End If
                                ' 3
                                If ModVerifica <> 0 Then
                                    ModVerifica = 1
                                End If
                            End If
                        ElseIf (modip.Dati.CasTipoVerificaGeo(0) And TipoCombTrave1.CarCompNonLung) = TipoCombTrave1.CarCompNonLung _
                        AndAlso ModVerifica = 0 Then
                            ' Only the non-long-term flag is set here; unlike the stage above, the
                            ' sliding factor is read even when Qtot and Qpart are zero.
                            If modip.Risultati.PresQapp(0, 0, True) > max_q_app Then
                                max_q_app = modip.Risultati.PresQapp(0, 0, True)
                                modip.Risultati.PresAreaRidotta(0, 0, True, basf, altf)
                            End If

                            If modip.Risultati.VerCapPorFs(0, 0, True) Is Nothing _
                            OrElse modip.Risultati.VerCapPorFs(0, 0, True) < max_cp_fs Then
                                max_cp_fs = If(modip.Risultati.VerCapPorFs(0, 0, True), 0.0)
                            End If

                            If modip.Risultati.VerResScoFs(0, 0, True) Is Nothing _
                            OrElse modip.Risultati.VerResScoFs(0, 0, True) < max_sc_fs Then
                                max_sc_fs = If(modip.Risultati.VerResScoFs(0, 0, True), 0.0)
                            End If

                            ' 4
                            ModVerifica = 2
                        End If

                        ' Salvaggio dei risultati migliori per stampe...

                        Dim h_GraMin As Double = Double.PositiveInfinity
                        ' The limits start at +infinity and the applied forces at -infinity, so
                        ' Math.Min and Math.Max in case 0 ignore whichever side was not read. With
                        ' neither flag set Happ stays -infinity and Hlim +infinity.
                        Dim h_GraMax As Double = Double.PositiveInfinity

                        Dim h_ScrMinNV As Double = Double.NegativeInfinity
                        Dim h_ScrMaxNV As Double = Double.NegativeInfinity

                        ' Se è il primo caso di carico utile oppure la pressione applicata è maggiore
                        If (i = PL9_ver(A).primoCasoUtileGeo And n_p_Ok = 0) _
                        Or max_q_app > PL9_ver(A).pb_q_app Then
                            PL9_ver(A).pb_q_app = max_q_app
                            PL9_ver(A).pb_basr = basf
                            PL9_ver(A).pb_altr = altf
                            PL9_ver(A).pb_Arid = basf * altf
                            PL9_ver(A).pb_ic = i
                            PL9_ver(A).pb_is = n_p_Ok
                        End If

                        ' Keeps the combination with the lowest bearing-capacity factor. cp_q_app
                        ' starts at 0 so the Math.Max below takes the larger of the two applied
                        ' pressures.
                        If (i = PL9_ver(A).primoCasoUtileGeo And n_p_Ok = 0) _
                        Or max_cp_fs < PL9_ver(A).cp_fs Then
                            ' Per la capacità portante
                            PL9_ver(A).cp_q_app = 0

                            If (modip.Dati.CasTipoVerificaGeo(0) And TipoCombTrave1.CarCompLung) = TipoCombTrave1.CarCompLung Then
                                PL9_ver(A).cp_q_lim_d = modip.Risultati.PresQlim(0, 0, False)
                                PL9_ver(A).cp_q_app = modip.Risultati.PresQapp(0, 0, False)
                                modip.Risultati.PresAreaRidotta(0, 0, False, PL9_ver(A).cp_basr, PL9_ver(A).cp_altr)
                            Else
                                PL9_ver(A).cp_q_lim_d = 0
                            End If

                            If (modip.Dati.CasTipoVerificaGeo(0) And TipoCombTrave1.CarCompNonLung) = TipoCombTrave1.CarCompNonLung Then
                                PL9_ver(A).cp_q_lim_nd = modip.Risultati.PresQlim(0, 0, True)
                                PL9_ver(A).cp_q_app = Math.Max(PL9_ver(A).cp_q_app, modip.Risultati.PresQapp(0, 0, True))
                                ' When both flags are set, the reduced area written here
                                ' overwrites the long-term one read above.
                                modip.Risultati.PresAreaRidotta(0, 0, True, PL9_ver(A).cp_basr, PL9_ver(A).cp_altr)
                            Else
                                PL9_ver(A).cp_q_lim_nd = 0
                            End If

                            ' Product of the base and height stored by PresAreaRidotta. Example:
                            ' 1.8 by 1.5 gives 2.7.
                            PL9_ver(A).cp_Arid = PL9_ver(A).cp_basr * PL9_ver(A).cp_altr
                            PL9_ver(A).cp_fs = max_cp_fs
                            PL9_ver(A).cp_ic = i
                            PL9_ver(A).cp_is = n_p_Ok

                        End If

                        ' Risultati per lo scorrimento.
                        If (i = PL9_ver(A).primoCasoUtileGeo And n_p_Ok = 0) _
                        Or max_sc_fs < PL9_ver(A).sc_fs Then
                            ' Keeps the combination with the lowest sliding factor, and fills the
                            ' limit and applied force for each duration that is enabled.
                            If (modip.Dati.CasTipoVerificaGeo(0) And TipoCombTrave1.CarCompLung) = TipoCombTrave1.CarCompLung Then
                                h_GraMin = modip.Risultati.ScorHlim(0, 0, False)
                                h_ScrMinNV = modip.Risultati.ScorHapp(0, 0, False)
                            End If
                            If (modip.Dati.CasTipoVerificaGeo(0) And TipoCombTrave1.CarCompNonLung) = TipoCombTrave1.CarCompNonLung Then
                                h_GraMax = modip.Risultati.ScorHlim(0, 0, True)
                                h_ScrMaxNV = modip.Risultati.ScorHapp(0, 0, True)
                            End If

                            ' Case 0 combines both durations, taking the larger applied force and
                            ' the smaller limit. Example: applied 40 and 55 with limits 120 and 90
                            ' give Happ 55 and Hlim 90. Case 2 reads the non-long-term values
                            ' directly.
                            Select Case ModVerifica

                                Case 0
                                    PL9_ver(A).sc_Happ = Math.Max(h_ScrMinNV, h_ScrMaxNV)
                                    PL9_ver(A).sc_Hlim = Math.Min(h_GraMin, h_GraMax)
                                Case 1
                                    PL9_ver(A).sc_Happ = modip.Risultati.ScorHapp(0, 0, False)
                                    PL9_ver(A).sc_Hlim = modip.Risultati.ScorHlim(0, 0, False)
                                Case 2
                                    PL9_ver(A).sc_Happ = modip.Risultati.ScorHapp(0, 0, True)
                                    PL9_ver(A).sc_Hlim = modip.Risultati.ScorHlim(0, 0, True)
                            End Select

                            PL9_ver(A).sc_fs = max_sc_fs
                            PL9_ver(A).sc_ic = i
                            PL9_ver(A).sc_is = n_p_Ok

                        End If

                        'Messaggi di dettaglio
                        Dim plt, msgcvi1, msgcvi2 As String
                        ' Case and combination are shown 1-based. Example: i = 2 and n_p_Ok = 0
                        ' give "caso 3-1:".
                        plt = NomePuntoMaglia(A)
                        plt = plt & ", caso " & (i + 1).ToString & "-" & (n_p_Ok + 1).ToString & ":"
                        ' The qlim and qapp values come from the stored governing combination,
                        ' while the two safety factors come from the current one; only the sliding
                        ' factor is left unrounded.
                        msgcvi1 = ", qlim_d = " & Math.Round(PL9_ver(A).cp_q_lim_d, 2).ToString()
                        msgcvi1 = msgcvi1 & ", qlim_nd = " & Math.Round(PL9_ver(A).cp_q_lim_nd, 2).ToString()
                        msgcvi1 = msgcvi1 & " , qapp = " & Math.Round(PL9_ver(A).cp_q_app, 2).ToString()
                        msgcvi2 = " , fattore di sicurezza cap.port. = " & Math.Round(max_cp_fs, 2).ToString()
                        msgcvi2 = msgcvi2 & "; fattore di sicurezza scorrimento = " & max_sc_fs.ToString

                        msg.MsgAscoltatore.Messaggio(plt & msgcvi1 & msgcvi2, g_dp.TitoloProg)


                        'CALCOLO DEI CEDIMENTI
                        PL9_ver(A).ced_tclt = 30

                        ' ced_tclt is set to 30 on every combination before the settlement
                        ' calculation.
                        If Not CalcolCedimenti(A, i, pp, msg, ll, ok_b_cp, cedBreve, cedLungo, cedInterp) Then
                            PL9_ver(A).ced_calcolati = False

                            PL9_ver(A).ced_bas = 0
                            PL9_ver(A).ced_lun = 0
                            ' Infinity marks a failed settlement calculation. Because no finite
                            ' cedBreve is larger, a later success replaces it only on the first
                            ' combination of primoCasoUtileGeo.
                            PL9_ver(A).ced_cedim = Double.PositiveInfinity
                            PL9_ver(A).ced_cedimlt = Double.PositiveInfinity
                            PL9_ver(A).ced_interp = False
                            PL9_ver(A).ced_ic = i
                            PL9_ver(A).ced_is = n_p_Ok

                            ' cedCalcolabile is declared once for the whole run, so the error is
                            ' sent on the first failure only and later failures stay silent.
                            If Not cedCalcolabile Then
                                plt = "Impossibile calcolare i cedimenti.(prova penetrometrica non assegnata)"
                                msg.MsgAscoltatore.Messaggio(plt, MideVan.Msg.TipoMessaggio.Errore)
                                cedCalcolabile = True
                            End If
                        Else
                            PL9_ver(A).ced_calcolati = True
                            ' Keeps the largest short-term settlement, with its long-term value,
                            ' dimensions and interpolation flag.
                            If (i = PL9_ver(A).primoCasoUtileGeo And n_p_Ok = 0) _
                            Or cedBreve > PL9_ver(A).ced_cedim Then
                                PL9_ver(A).ced_bas = ll
                                PL9_ver(A).ced_lun = ok_b_cp
                                PL9_ver(A).ced_cedim = cedBreve
                                PL9_ver(A).ced_cedimlt = cedLungo
                                PL9_ver(A).ced_interp = cedInterp
                                PL9_ver(A).ced_ic = i
                                PL9_ver(A).ced_is = n_p_Ok
                            End If
                        End If

                    Next ' n_p_Ok

                    Dim pltCed, msgced1, msgced2 As String
                    pltCed = NomePuntoMaglia(A)
                    ' After the loop n_p_Ok equals PL2_cascar_numQuint(i), so the label shows the
                    ' number of combinations. cedBreve and cedLungo are declared once at the top,
                    ' so they carry whatever value they last held, possibly from an earlier case
                    ' or plinth.
                    pltCed = pltCed & ", caso " & (i + 1).ToString & "-" & n_p_Ok.ToString & ":"
                    msgced1 = ", ced b.t. = " & cedBreve.ToString() & " cm,"
                    msgced2 = " ced l.t. = " & cedLungo.ToString() & " cm"
                    msg.MsgAscoltatore.Messaggio(pltCed & msgced1 & msgced2, g_dp.TitoloProg)

                Next ' i
                ' Set after all cases even if every case was skipped or the plinth is on piles.
                PL9_ver(A).pb_calcolata = True
                PL9_ver(A).cp_calcolata = True
                PL9_ver(A).sc_calcolati = True

            End If
        Next  'A

        msg.MsgAscoltatore.Messaggio("Analisi Geotecnica Eseguita", g_dp.TitoloProg)

        ' Reached only when no early exit happened.
        RelazioneOk = True

    End Sub


#End Region

#Region "VerifichePlissement"

    ''' <summary>
    ''' Sends one message listing plinths that are slender on all four sides, squat on all four
    ''' sides, and, for mixed plinths, each side still to check.
    ''' </summary>
    Public Sub VerificaSnellezza(ByVal msg As MideVan.IMsgEsecuzione)

        Dim A, oh As Integer
        Dim tipo1 As tipo_plinto
        Dim tipo2 As tipo_bicch
        Dim A2, B2 As Integer
        Dim TozzoTot, TozzSnlTot As Integer
        Dim stringa1, stringa2, stringa3, stringa4, stringa5, stringa6 As String

        TozzoTot = 0
        TozzSnlTot = 0

        stringa1 = "Plinti Totalmente Snelli : "
        stringa2 = "Plinti Totalmente Tozzi : "
        stringa3 = "da verificare 'a sx X': "
        stringa4 = "da verificare 'a dx X': "
        stringa5 = "da verificare 'a sx Y': "
        stringa6 = "da verificare 'a dx Y': "

        For A = 0 To PL1_n_plinti - 1
            ' Unlike the geotechnical check, both the plinth type and the bicch type must be set
            ' for a plinth to be examined.
            If Not (PL1_tipo_plinto(A) = tipo_plinto.nessuno) And Not (PL1_tipo_bicch(A) = tipo_bicch.nessuno) Then
                tipo1 = PL1_tipo_plinto(A)
                A2 = PL1_puntat_plinto(A)
                tipo2 = PL1_tipo_bicch(A)
                B2 = PL1_puntat_bicch(A)

                ' VerificaTozzoSnello runs for oh = 0 and 1 before the four tos_ flags are read
                ' below.
                For oh = 0 To 1
                    VerificaTozzoSnello(A, oh)
                Next

                ' All four flags False counts as totally slender and all four True as totally
                ' squat. Example: flags True, True, False, True make plinth 4 a mixed case listed
                ' only under "a sx Y".
                If Not PL9_ver(A).tos_x_sx And Not PL9_ver(A).tos_x_dx And _
                   Not PL9_ver(A).tos_y_sx And Not PL9_ver(A).tos_y_dx Then

                    TozzSnlTot = TozzSnlTot + 1

                    ' Numbers are 1-based and each is followed by ", ".
                    stringa1 = stringa1 & (A + 1).ToString & ", "

                ElseIf PL9_ver(A).tos_x_sx And PL9_ver(A).tos_x_dx And _
                   PL9_ver(A).tos_y_sx And PL9_ver(A).tos_y_dx Then

                    TozzoTot = TozzoTot + 1

                    stringa2 = stringa2 & (A + 1).ToString & ", "

                Else

                    If Not PL9_ver(A).tos_x_sx Then

                        stringa3 = stringa3 & (A + 1).ToString & ", "

                    End If

                    If Not PL9_ver(A).tos_x_dx Then

                        stringa4 = stringa4 & (A + 1).ToString & ", "

                    End If

                    If Not PL9_ver(A).tos_y_sx Then

                        stringa5 = stringa5 & (A + 1).ToString & ", "

                    End If

                    If Not PL9_ver(A).tos_y_dx Then

                        stringa6 = stringa6 & (A + 1).ToString & ", "

                    End If
                End If
            End If
        Next

        ' Only the two totals get "Nessuno."; the four side lists stay at their label when empty.
        If TozzSnlTot = 0 Then

            stringa1 = stringa1 & "Nessuno. "

        End If

        If TozzoTot = 0 Then

            stringa2 = stringa2 & "Nessuno. "

        End If

        msg.MsgAscoltatore.Messaggio(stringa1 & vbCrLf & stringa2 & vbCrLf & stringa3 & vbCrLf & stringa4 & vbCrLf & _
                                     stringa5 & vbCrLf & stringa6, g_dp.TitoloProg)

    End Sub

    ''' <summary>
    ''' xoy 0 selects X and any other value Y, and sxodx 0 selects sx and any other value dx.
    ''' Example: (5, 1, 0) returns PL9_ver(5).tos_y_sx. Returns False unless the chosen flag is
    ''' True.
    ''' </summary>
    Public Function RisultatiPlintoTozzo(ByVal indpm As Integer, ByVal xoy As Integer, ByVal sxodx As Integer) As Boolean

        RisultatiPlintoTozzo = False

        If xoy = 0 Then
            If sxodx = 0 Then
                If PL9_ver(indpm).tos_x_sx Then

                    RisultatiPlintoTozzo = True

                End If
            Else
                If PL9_ver(indpm).tos_x_dx Then

                    RisultatiPlintoTozzo = True

                End If
            End If
        Else
            If sxodx = 0 Then
                If PL9_ver(indpm).tos_y_sx Then

                    RisultatiPlintoTozzo = True

                End If
            Else
                If PL9_ver(indpm).tos_y_dx Then

                    RisultatiPlintoTozzo = True

                End If
            End If
        End If

    End Function


#End Region

#Region "VerificaVolumi"

    ''' <summary>
    ''' Sends one message with every examined plinth's size and volume, followed by any bottom-steel
    ''' minimum that is not met.
    ''' </summary>
    Public Sub VerificaVolumi(ByVal msg As MideVan.IMsgEsecuzione)

        Dim Ac, Af, VtotPlinto, Lbase, Hbase, Halt As Double
        Dim radb, msg1, msg2 As String
        Dim i, np_pl, np_bi As Integer
        Dim tipo1 As tipo_plinto
        Dim tipo2 As tipo_bicch
        Dim j, z As Integer
        '

        msg1 = "Indice, misure e volume dei plinti : " & vbCrLf

        msg2 = " "

        For i = 0 To PL1_n_plinti - 1
            tipo1 = PL1_tipo_plinto(i)
            np_pl = PL1_puntat_plinto(i)
            tipo2 = PL1_tipo_bicch(i)
            np_bi = PL1_puntat_bicch(i)

            If Not (tipo1 = tipo_plinto.nessuno) And Not (tipo2 = tipo_bicch.nessuno) Then

                ' CalcoloVolumeQuadRett fills the volume and three dimensions used in the message.
                CalcoloVolumeQuadRett(np_pl, tipo1, VtotPlinto, Lbase, Hbase, Halt)

                radb = EtichettaPlinto(tipo1, np_pl)

                ' The volume is divided by 1,000,000 to go from cubic centimetres to cubic metres.
                ' Example: 200 x 200 x 50 cm = 2,000,000, reported as 2 mc.
                msg1 = msg1 & vbCrLf & "Plinto " & (i + 1).ToString & " di Tipo (" & _
                       EtichettaPlinto(tipo1, np_pl) & ") : " & Lbase.ToString & " cm x " & Hbase.ToString & " cm x " & _
                       Halt.ToString & " cm = " & (VtotPlinto / 1000000).ToString & " mc"

                For z = 0 To 1
                    ' z = 0 is the X direction and z = 1 the Y direction; Ac is the concrete area
                    ' for that direction.
                    CalcoloAreaQuadRett(i, np_pl, tipo1, z, Ac)

                    For j = 0 To 1
                        ' When armOk is False no steel area is computed or stored and no minimum
                        ' is checked.
                        If Not armOk Then
                            Exit For
                        End If

                        Af = CalcoloAreaFerro(np_pl, tipo1, j, z)

                        If j = 0 Then
                            If z = 0 Then
                                ' Results are stored by np_pl, the plinth-type index, so plinths
                                ' of the same type write the same PL9_Volum entry.
                                PL9_Volum(np_pl).arminXferInf = Af
                            Else
                                PL9_Volum(np_pl).arminYferInf = Af
                            End If

                            ' The minimum is 1.5 per thousand of Ac. Example: Ac = 10000 gives a
                            ' minimum of 15, so Af = 12 is reported.
                            If Af < (Ac * 1.5 / 1000) Then
                                If z = 0 Then
                                    msg2 = msg2 & vbCrLf & _
                                    String.Format("Area inferiore (x) minima non verificata per il plinto {0} di tipologia {1}, Af {2} < 1.5‰ di Ac {3}.", i + 1, EtichettaPlinto(tipo1, np_pl), Af, Ac)
                                Else
                                    msg2 = msg2 & vbCrLf & _
                                   String.Format("Area inferiore (y) minima non verificata per il plinto {0} di tipologia {1}, Af {2} < 1.5‰ di Ac {3}.", i + 1, EtichettaPlinto(tipo1, np_pl), Af, Ac)
                                End If
                            End If
                        Else
                            ' j = 1 is the top steel; it is stored but not checked against any
                            ' minimum.
                            If z = 0 Then
                                PL9_Volum(np_pl).arminXferSup = Af
                            Else
                                PL9_Volum(np_pl).arminYferSup = Af
                            End If
                        End If
                    Next
                Next

            End If
        Next

        msg.MsgAscoltatore.Messaggio(msg1 & vbCrLf & msg2, g_dp.TitoloProg)

    End Sub


#End Region

End Module

' Runs two footing checks over the shared PL1_ input arrays and PL9_ver result records.
' VerificaPunzArea first picks one drawing colour from earlier punching verdicts. It then builds
' the critical punching area and perimeter for each square or rectangular footing that has a
' column, as four corner contributions, and adds them to PL9_ver. VerificaTozzoSnello compares the
' overhang on each side of the column with the footing height and sets one flag per side. The PL5_
' standard flags and the punching verdicts in PL9_ver must already be set.
Imports MideVan
Imports CalreNo.Module1_plt

Partial Module VerificheStrGeo

    ''' <summary>
    ''' Fills punz_Acri, punz_Pcri, punz_l and punz_Pucr for each footing, and draws the critical
    ''' zones on dis when it is not Nothing. Footings that don't qualify keep only the zeroes
    ''' written at the start of their pass.
    ''' </summary>
    Public Sub VerificaPunzArea(ByVal dis As ICadDisegno)
        Dim cerchioq As Double
        Dim area6a As Double
        Dim AfibroPip As Double
        Dim lbordo As Double
        Dim stile As CadStileTratto
        ' Starts green and turns red in the first loop. Nothing turns it back, so one failing
        ' footing colours every footing drawn below.
        Dim colore As Color = Color.Green
        Dim rapmeta As Double
        Dim i As Integer
        Dim k As Integer
        Dim tipoplin As tipo_plinto
        Dim dimpl As Integer
        Dim tipobicch As tipo_bicch
        Dim dimbicch As Integer
        Dim d1x As Double
        Dim d2x As Double
        Dim d1y As Double
        Dim d2y As Double
        Dim pey As Double
        Dim pey1 As Double
        Dim pigra5, lbordo6a As Double
        Dim HH As Double
        Dim pl_a As Double
        Dim g1x, g2x As Double
        Dim p0 As G2dPunto
        Dim p1 As G2dPunto
        Dim p2 As G2dPunto
        Dim p3 As G2dPunto
        Dim p4 As G2dPunto
        Dim p5 As G2dPunto
        Dim p6 As G2dPunto
        Dim p7 As G2dPunto
        Dim vet_Pcr As SDaInsVettore(Of G2dPunto)

        'imposta colori in base ai risultati
        For i = 0 To PL1_n_plinti - 1
            ' Only one standard is consulted, checked in the order DM, then EC or NTC. Under DM a
            ' safety factor below 1 counts as a failure.
            If PL5_DM_ok = True Then
                If PL9_ver(i).punz_dm_fs < 1.0! Then
                    colore = Color.Red
                End If
            ElseIf PL5_EC_ok = True Or PL5_NTC_ok = True Then
                ' rew is only tested for sign. If pEC is zero the Double division gives an
                ' infinity or NaN instead of throwing, and a NaN fails the >= 0 test, so
                ' punz_ec_ok is not checked.
                Dim pEC As Double = PL9_ver(i).punz_ec_beta * PL9_ver(i).punz_ec_Vpd
                Dim rew As Double = PL9_ver(i).punz_ec_Vpu / pEC
                If rew >= 0 Then
                    If PL9_ver(i).punz_ec_ok = False Then
                        colore = Color.Red
                    End If
                End If
            End If
        Next i

        ' rapmeta is read only in the DM branches below. EC and NTC use their own factors.
        If MetaAltPunz = True Then
            rapmeta = 0.5
        Else
            'indipendentemente da EC7 o DM 96 la distanza del i perimetro critico è 
            '1d' se 2H > d, siccome il plinto viene auto-dimensionato 
            'per il controllo a punzonamento si assume appunto "2H=d"
            rapmeta = 1.0
        End If

        ' In a single-line If, every colon-separated statement belongs to the Then, so the style
        ' is created and coloured only when a drawing exists. With dis Nothing, stile stays unset.
        If Not dis Is Nothing Then stile = dis.Stili.AggiungiStileTratto(5.0!, True) : stile.Riempimento.Colore = colore

        ' One pass per footing, with every result field reset first, so rerunning the check does
        ' not add to old totals.
        For i = 0 To PL1_n_plinti - 1

            ' AfibroPip is reset here because it is set only when k = 3. In the k = 0..2 passes it
            ' therefore adds nothing to the area.
            PL9_ver(i).punz_Acri = 0.0 : PL9_ver(i).punz_Pcri = 0.0 : PL9_ver(i).punz_l = 0.0 : AfibroPip = 0.0
            tipoplin = PL1_tipo_plinto(i) : dimpl = PL1_puntat_plinto(i)
            tipobicch = PL1_tipo_bicch(i) : dimbicch = PL1_puntat_bicch(i)
            If tipoplin <> tipo_plinto.nessuno Then
                ' Excludes the circular and polygonal types. Only quadrato and rettangolare have
                ' branches in the Select below, so those are the only shapes that get HH and
                ' corner values.
                If tipoplin <> tipo_plinto.circolare And tipoplin <> tipo_plinto.esagonale And tipoplin <> tipo_plinto.ottagonale And tipoplin <> tipo_plinto.pentagonale And tipoplin <> tipo_plinto.triangolare Then
                    If tipobicch <> tipo_bicch.nessuno Then
                        ''calcolo della larghezza 2H per diverse normative: 
                        ''DM96: 2H = 'dimensione plinto' - 'dimensione pilastro'
                        ''---NERVATURE: in realtà il programma si riporta in una condizione normale 

                        lbordo = 5.0 'metri aumentati per non dare intersezione delle tangenti dell'ellisse con l'esterno del plinto
                        ' A new list for each footing collects the critical points from all four
                        ' corner passes. It is used at the end to build punz_Pucr.
                        vet_Pcr = New SDaInsVettore(Of G2dPunto)
                        k = 0
                        ' k runs 0 to 3, once per corner of the footing and the matching side of
                        ' the column. The area and perimeter are summed over the four passes.
                        Do
                            Select Case tipoplin
                                Case tipo_plinto.quadrato

                                    If PL5_EC_ok = True Then
                                        ' HH is a factor times the footing height minus lbordo:
                                        ' 1.5 under EC, rapmeta under DM, and 2 under NTC or
                                        ' PL4_NTC_punz_p1n when PL4_NTC_punz_pmc is 1. Example: EC
                                        ' with H = 50 gives 1.5 * (50 - 5) = 67.5.
                                        HH = 1.5 * (PL1_pl_quad_H(dimpl) - lbordo)
                                    ElseIf PL5_DM_ok = True Then
                                        HH = rapmeta * (PL1_pl_quad_H(dimpl) - lbordo)
                                    ElseIf PL5_NTC_ok = True Then
                                        ' The NTC default factor is 2. The user value
                                        ' PL4_NTC_punz_p1n replaces it only when PL4_NTC_punz_pmc
                                        ' equals 1.
                                        pl_a = 2.0!
                                        If PL4_NTC_punz_pmc = 1 Then
                                            pl_a = PL4_NTC_punz_p1n
                                        End If
                                        HH = pl_a * (PL1_pl_quad_H(dimpl) - lbordo)
                                    Else
                                        ' With no standard flag set, HH is zero, and punz_l is
                                        ' stored as zero.
                                        HH = 0.0!
                                    End If

                                    ' The footing corner for this pass is offset from the footing
                                    ' position by d to the right, c to the left, e upward and f
                                    ' downward. k = 0..3 goes counterclockwise from the
                                    ' upper-right corner: (+d,+e), (-c,+e), (-c,-f), (+d,-f).
                                    If k = 0 Then
                                        pey = PL1_x_plinto(i) + PL1_pl_quad_d(dimpl) : pey1 = PL1_y_plinto(i) + PL1_pl_quad_e(dimpl)
                                    ElseIf k = 1 Then
                                        pey = PL1_x_plinto(i) - PL1_pl_quad_c(dimpl) : pey1 = PL1_y_plinto(i) + PL1_pl_quad_e(dimpl)
                                    ElseIf k = 2 Then
                                        pey = PL1_x_plinto(i) - PL1_pl_quad_c(dimpl) : pey1 = PL1_y_plinto(i) - PL1_pl_quad_f(dimpl)
                                    ElseIf k = 3 Then
                                        pey = PL1_x_plinto(i) + PL1_pl_quad_d(dimpl) : pey1 = PL1_y_plinto(i) - PL1_pl_quad_f(dimpl)
                                    End If

                                Case tipo_plinto.rettangolare

                                    If PL5_EC_ok = True Then
                                        HH = 1.5 * (PL1_pl_rett_H(dimpl) - lbordo)
                                    ElseIf PL5_DM_ok = True Then
                                        HH = rapmeta * (PL1_pl_rett_H(dimpl) - lbordo)
                                    ElseIf PL5_NTC_ok = True Then
                                        pl_a = 2.0!
                                        If PL4_NTC_punz_pmc = 1 Then
                                            pl_a = PL4_NTC_punz_p1n
                                        End If
                                        HH = pl_a * (PL1_pl_rett_H(dimpl) - lbordo)
                                    Else
                                        HH = 0.0!
                                    End If

                                    ' The same corner sequence as the square case, using the
                                    ' rectangular footing's offsets.
                                    If k = 0 Then
                                        pey = PL1_x_plinto(i) + PL1_pl_rett_d(dimpl) : pey1 = PL1_y_plinto(i) + PL1_pl_rett_e(dimpl)
                                    ElseIf k = 1 Then
                                        pey = PL1_x_plinto(i) - PL1_pl_rett_c(dimpl) : pey1 = PL1_y_plinto(i) + PL1_pl_rett_e(dimpl)
                                    ElseIf k = 2 Then
                                        pey = PL1_x_plinto(i) - PL1_pl_rett_c(dimpl) : pey1 = PL1_y_plinto(i) - PL1_pl_rett_f(dimpl)
                                    ElseIf k = 3 Then
                                        pey = PL1_x_plinto(i) + PL1_pl_rett_d(dimpl) : pey1 = PL1_y_plinto(i) - PL1_pl_rett_f(dimpl)
                                    End If
                            End Select
                            ' HH does not change with k, so the value stored is the same one used
                            ' in all four passes.
                            PL9_ver(i).punz_l = HH  ' memorizza la larghezza usata per il punzonamento

                            ' For each k, d1 is the column corner on the same side as footing
                            ' corner k, and d2 is the next corner counterclockwise. The four
                            ' passes cover the top, left, bottom and right sides of the column in
                            ' that order.
                            If PL1_tipo_bicch(i) = tipo_bicch.pil_quadrato Then
                                If k = 0 Then
                                    d1x = PL1_x_plinto(i) + 0.5 * PL1_pil_quad_A(dimbicch) : d1y = PL1_y_plinto(i) + 0.5 * PL1_pil_quad_A(dimbicch)
                                    d2x = PL1_x_plinto(i) - 0.5 * PL1_pil_quad_A(dimbicch) : d2y = PL1_y_plinto(i) + 0.5 * PL1_pil_quad_A(dimbicch)
                                ElseIf k = 1 Then
                                    d1x = PL1_x_plinto(i) - 0.5 * PL1_pil_quad_A(dimbicch) : d1y = PL1_y_plinto(i) + 0.5 * PL1_pil_quad_A(dimbicch)
                                    d2x = PL1_x_plinto(i) - 0.5 * PL1_pil_quad_A(dimbicch) : d2y = PL1_y_plinto(i) - 0.5 * PL1_pil_quad_A(dimbicch)
                                ElseIf k = 2 Then
                                    d1x = PL1_x_plinto(i) - 0.5 * PL1_pil_quad_A(dimbicch) : d1y = PL1_y_plinto(i) - 0.5 * PL1_pil_quad_A(dimbicch)
                                    d2x = PL1_x_plinto(i) + 0.5 * PL1_pil_quad_A(dimbicch) : d2y = PL1_y_plinto(i) - 0.5 * PL1_pil_quad_A(dimbicch)
                                ElseIf k = 3 Then
                                    d1x = PL1_x_plinto(i) + 0.5 * PL1_pil_quad_A(dimbicch) : d1y = PL1_y_plinto(i) - 0.5 * PL1_pil_quad_A(dimbicch)
                                    d2x = PL1_x_plinto(i) + 0.5 * PL1_pil_quad_A(dimbicch) : d2y = PL1_y_plinto(i) + 0.5 * PL1_pil_quad_A(dimbicch)
                                    ' The column footprint is added only on the last pass, so it
                                    ' enters punz_Acri exactly once per footing.
                                    AfibroPip = PL1_pil_quad_A(dimbicch) * PL1_pil_quad_A(dimbicch)
                                End If
                            ElseIf PL1_tipo_bicch(i) = tipo_bicch.pil_rettangolare Then
                                If k = 0 Then
                                    d1x = PL1_x_plinto(i) + 0.5 * PL1_pil_rett_A(dimbicch) : d1y = PL1_y_plinto(i) + 0.5 * PL1_pil_rett_B(dimbicch)
                                    d2x = PL1_x_plinto(i) - 0.5 * PL1_pil_rett_A(dimbicch) : d2y = PL1_y_plinto(i) + 0.5 * PL1_pil_rett_B(dimbicch)
                                ElseIf k = 1 Then
                                    d1x = PL1_x_plinto(i) - 0.5 * PL1_pil_rett_A(dimbicch) : d1y = PL1_y_plinto(i) + 0.5 * PL1_pil_rett_B(dimbicch)
                                    d2x = PL1_x_plinto(i) - 0.5 * PL1_pil_rett_A(dimbicch) : d2y = PL1_y_plinto(i) - 0.5 * PL1_pil_rett_B(dimbicch)
                                ElseIf k = 2 Then
                                    d1x = PL1_x_plinto(i) - 0.5 * PL1_pil_rett_A(dimbicch) : d1y = PL1_y_plinto(i) - 0.5 * PL1_pil_rett_B(dimbicch)
                                    d2x = PL1_x_plinto(i) + 0.5 * PL1_pil_rett_A(dimbicch) : d2y = PL1_y_plinto(i) - 0.5 * PL1_pil_rett_B(dimbicch)
                                ElseIf k = 3 Then
                                    d1x = PL1_x_plinto(i) + 0.5 * PL1_pil_rett_A(dimbicch) : d1y = PL1_y_plinto(i) - 0.5 * PL1_pil_rett_B(dimbicch)
                                    d2x = PL1_x_plinto(i) + 0.5 * PL1_pil_rett_A(dimbicch) : d2y = PL1_y_plinto(i) + 0.5 * PL1_pil_rett_B(dimbicch)
                                    AfibroPip = PL1_pil_rett_A(dimbicch) * PL1_pil_rett_B(dimbicch)
                                End If
                            ElseIf PL1_tipo_bicch(i) = tipo_bicch.pil_circolare Then
                                If k = 0 Then
                                    ' The corners use the circular column's diameter as the side
                                    ' of a square, but the footprint added at k = 3 is the true
                                    ' circle area.
                                    d1x = PL1_x_plinto(i) + 0.5 * PL1_pil_circ_A(dimbicch) : d1y = PL1_y_plinto(i) + 0.5 * PL1_pil_circ_A(dimbicch)
                                    d2x = PL1_x_plinto(i) - 0.5 * PL1_pil_circ_A(dimbicch) : d2y = PL1_y_plinto(i) + 0.5 * PL1_pil_circ_A(dimbicch)
                                ElseIf k = 1 Then
                                    d1x = PL1_x_plinto(i) - 0.5 * PL1_pil_circ_A(dimbicch) : d1y = PL1_y_plinto(i) + 0.5 * PL1_pil_circ_A(dimbicch)
                                    d2x = PL1_x_plinto(i) - 0.5 * PL1_pil_circ_A(dimbicch) : d2y = PL1_y_plinto(i) - 0.5 * PL1_pil_circ_A(dimbicch)
                                ElseIf k = 2 Then
                                    d1x = PL1_x_plinto(i) - 0.5 * PL1_pil_circ_A(dimbicch) : d1y = PL1_y_plinto(i) - 0.5 * PL1_pil_circ_A(dimbicch)
                                    d2x = PL1_x_plinto(i) + 0.5 * PL1_pil_circ_A(dimbicch) : d2y = PL1_y_plinto(i) - 0.5 * PL1_pil_circ_A(dimbicch)
                                ElseIf k = 3 Then
                                    d1x = PL1_x_plinto(i) + 0.5 * PL1_pil_circ_A(dimbicch) : d1y = PL1_y_plinto(i) - 0.5 * PL1_pil_circ_A(dimbicch)
                                    d2x = PL1_x_plinto(i) + 0.5 * PL1_pil_circ_A(dimbicch) : d2y = PL1_y_plinto(i) + 0.5 * PL1_pil_circ_A(dimbicch)
                                    AfibroPip = (PL1_pil_circ_A(dimbicch) * 0.5) ^ 2 * Math.PI
                                End If
                            ElseIf PL1_tipo_bicch(i) = tipo_bicch.rastremato Then
                                'questo caso va normalizzato alla sezione rettangolare
                                'occhio anche nei passaggi successivi al Dm96
                                If k = 0 Then
                                    ' The tapered column is treated as a rectangle shrunk by s on
                                    ' each face: (e - 2s) by (f - 2s). Example: e = 60, f = 40, s
                                    ' = 10 gives a 40 by 20 section with area 800.
                                    d1x = PL1_x_plinto(i) + 0.5 * (PL1_bc_rastr_e(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)) : d1y = PL1_y_plinto(i) + 0.5 * (PL1_bc_rastr_f(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch))
                                    d2x = PL1_x_plinto(i) - 0.5 * (PL1_bc_rastr_e(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)) : d2y = PL1_y_plinto(i) + 0.5 * (PL1_bc_rastr_f(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch))
                                ElseIf k = 1 Then
                                    d1x = PL1_x_plinto(i) - 0.5 * (PL1_bc_rastr_e(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)) : d1y = PL1_y_plinto(i) + 0.5 * (PL1_bc_rastr_f(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch))
                                    d2x = PL1_x_plinto(i) - 0.5 * (PL1_bc_rastr_e(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)) : d2y = PL1_y_plinto(i) - 0.5 * (PL1_bc_rastr_f(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch))
                                ElseIf k = 2 Then
                                    d1x = PL1_x_plinto(i) - 0.5 * (PL1_bc_rastr_e(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)) : d1y = PL1_y_plinto(i) - 0.5 * (PL1_bc_rastr_f(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch))
                                    d2x = PL1_x_plinto(i) + 0.5 * (PL1_bc_rastr_e(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)) : d2y = PL1_y_plinto(i) - 0.5 * (PL1_bc_rastr_f(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch))
                                ElseIf k = 3 Then
                                    d1x = PL1_x_plinto(i) + 0.5 * (PL1_bc_rastr_e(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)) : d1y = PL1_y_plinto(i) - 0.5 * (PL1_bc_rastr_f(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch))
                                    d2x = PL1_x_plinto(i) + 0.5 * (PL1_bc_rastr_e(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)) : d2y = PL1_y_plinto(i) + 0.5 * (PL1_bc_rastr_f(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch))
                                    'eccentricità alla base non considerata
                                    g1x = PL1_bc_rastr_e(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)
                                    g2x = PL1_bc_rastr_f(dimbicch) - 2 * PL1_bc_rastr_s(dimbicch)
                                    ' Math.Max keeps the footprint from adding a negative area
                                    ' when the product of the reduced sides comes out below zero.
                                    AfibroPip = Math.Max(g1x * g2x, 0)
                                End If
                            ElseIf PL1_tipo_bicch(i) = tipo_bicch.pil_formaLibera Then
                                If k = 0 Then
                                    ' The x offsets use a Single literal and the y offsets a
                                    ' Double literal. Both are widened into Double coordinates.
                                    d1x = PL1_x_plinto(i) + 0.5F * PL1_pil_flib_bas(dimbicch) : d1y = PL1_y_plinto(i) + 0.5 * PL1_pil_flib_alt(dimbicch)
                                    d2x = PL1_x_plinto(i) - 0.5F * PL1_pil_flib_bas(dimbicch) : d2y = PL1_y_plinto(i) + 0.5 * PL1_pil_flib_alt(dimbicch)
                                ElseIf k = 1 Then
                                    d1x = PL1_x_plinto(i) - 0.5F * PL1_pil_flib_bas(dimbicch) : d1y = PL1_y_plinto(i) + 0.5 * PL1_pil_flib_alt(dimbicch)
                                    d2x = PL1_x_plinto(i) - 0.5F * PL1_pil_flib_bas(dimbicch) : d2y = PL1_y_plinto(i) - 0.5 * PL1_pil_flib_alt(dimbicch)
                                ElseIf k = 2 Then
                                    d1x = PL1_x_plinto(i) - 0.5F * PL1_pil_flib_bas(dimbicch) : d1y = PL1_y_plinto(i) - 0.5 * PL1_pil_flib_alt(dimbicch)
                                    d2x = PL1_x_plinto(i) + 0.5F * PL1_pil_flib_bas(dimbicch) : d2y = PL1_y_plinto(i) - 0.5 * PL1_pil_flib_alt(dimbicch)
                                ElseIf k = 3 Then
                                    d1x = PL1_x_plinto(i) + 0.5F * PL1_pil_flib_bas(dimbicch) : d1y = PL1_y_plinto(i) - 0.5 * PL1_pil_flib_alt(dimbicch)
                                    d2x = PL1_x_plinto(i) + 0.5F * PL1_pil_flib_bas(dimbicch) : d2y = PL1_y_plinto(i) + 0.5 * PL1_pil_flib_alt(dimbicch)
                                    AfibroPip = PL1_pil_flib_bas(dimbicch) * PL1_pil_flib_alt(dimbicch)
                                End If
                            End If

                            ' Both helpers receive the same corner k, the column corner d1 and
                            ' footing corner pey/pey1, and the width HH. The first also gets the
                            ' footing index and the point list, and the second also gets the far
                            ' column corner d2. Their results are read through the variables
                            ' passed in.
                            CalcoloAreaCriticaPunz_QuaRett_cir(dis, colore, k, d1x, d1y, pey, pey1, HH, cerchioq, pigra5, p0, p1, p2, p3, p4, p5, p6, p7, i, vet_Pcr)
                            CalcoloAreaCriticaPunz_QuaRett_rett(dis, colore, k, d1x, d1y, pey, pey1, d2x, d2y, HH, area6a, lbordo6a)

                            ' The critical area is built up over the four passes as the corner
                            ' term cerchioq, plus the side term area6a, plus the column footprint
                            ' (nonzero only at k = 3).
                            PL9_ver(i).punz_Acri = PL9_ver(i).punz_Acri + (cerchioq + AfibroPip + area6a)
                            ' The critical perimeter is built up the same way from pigra5 and
                            ' lbordo6a, with no column contribution.
                            PL9_ver(i).punz_Pcri = PL9_ver(i).punz_Pcri + (pigra5 + lbordo6a)

                            k += 1
                        Loop Until k > 3
                        ' punz_Pucr is rebuilt from the points collected in all four corner passes
                        ' of this footing.
                        PL9_ver(i).punz_Pucr = G2dPoligono.ConvessoCircoscritto(vet_Pcr, False)
                    End If
                End If
            End If
        Next i

        ' Called once after all footings, whether or not dis is Nothing and whether or not any
        ' footing qualified.
        AggiungiInfoPunz(dis)

    End Sub

    ''' <summary>
    ''' Sets the two side flags of footing indpm along one direction: tos_x_sx and tos_x_dx when xoy
    ''' is 0, tos_y_sx and tos_y_dx otherwise. A ratio below PL11_ozpC_rappPliToz gives True, and
    ''' one at or above it gives False.
    ''' </summary>
    Public Sub VerificaTozzoSnello(ByVal indpm As Integer, ByVal xoy As Integer)
        Dim dimbicch As Integer
        Dim dimpl As Integer = PL1_puntat_plinto(indpm)
        Dim tipoplin As tipo_plinto
        Dim pil_y, pil_x As Double
        Dim ap, rapp, rapp2 As Double
        tipoplin = PL1_tipo_plinto(indpm)
        dimbicch = PL1_puntat_bicch(indpm)
        Dim tipobicch As tipo_bicch = PL1_tipo_bicch(indpm)
        ' Only square and rectangular footings set the ratios. For any other footing type, rapp
        ' and rapp2 stay 0 and are still compared with the threshold.
        Select Case tipoplin
            Case tipo_plinto.quadrato
                ' xoy = 0 takes the left and right offsets (c, d), and xoy = 1 the bottom and top
                ' offsets (f, e). Any other value leaves both at 0.
                If xoy = 0 Then
                    pil_y = PL1_pl_quad_c(dimpl) : pil_x = PL1_pl_quad_d(dimpl)
                ElseIf xoy = 1 Then
                    pil_y = PL1_pl_quad_f(dimpl) : pil_x = PL1_pl_quad_e(dimpl)
                End If
                ' ap is half the column size along the chosen direction. A circular column uses
                ' its diameter in both directions. The tapered column here uses its A and B sizes,
                ' not the reduced section used for punching.
                Select Case tipobicch
                    Case tipo_bicch.pil_quadrato
                        ap = 0.5 * PL1_pil_quad_A(dimbicch)
                    Case tipo_bicch.pil_rettangolare
                        If xoy = 0 Then
                            ap = 0.5 * PL1_pil_rett_A(dimbicch)
                        Else
                            ap = 0.5 * PL1_pil_rett_B(dimbicch)
                        End If
                    Case tipo_bicch.pil_circolare
                        ap = 0.5 * PL1_pil_circ_A(dimbicch)
                    Case tipo_bicch.rastremato
                        If xoy = 0 Then
                            ap = 0.5 * PL1_bc_rastr_A(dimbicch)
                        Else
                            ap = 0.5 * PL1_bc_rastr_B(dimbicch)
                        End If
                    Case tipo_bicch.pil_formaLibera
                        If xoy = 0 Then
                            ap = 0.5 * PL1_pil_flib_bas(dimbicch)
                        Else
                            ap = 0.5 * PL1_pil_flib_alt(dimbicch)
                        End If
                End Select
                ' Each ratio is the overhang on one side divided by the footing height. Example: c
                ' = 100, ap = 25, H = 50 gives rapp = (100 - 25) / 50 = 1.5. With a threshold of 2
                ' this is below it, so the sx flag becomes True.
                rapp = (pil_y - ap) / PL1_pl_quad_H(dimpl) : rapp2 = (pil_x - ap) / PL1_pl_quad_H(dimpl)

            Case tipo_plinto.rettangolare
                If xoy = 0 Then
                    pil_y = PL1_pl_rett_c(dimpl) : pil_x = PL1_pl_rett_d(dimpl)
                ElseIf xoy = 1 Then
                    pil_y = PL1_pl_rett_f(dimpl) : pil_x = PL1_pl_rett_e(dimpl)
                End If
                Select Case tipobicch
                    Case tipo_bicch.pil_quadrato
                        ap = 0.5 * PL1_pil_quad_A(dimbicch)
                    Case tipo_bicch.pil_rettangolare
                        If xoy = 0 Then
                            ap = 0.5 * PL1_pil_rett_A(dimbicch)
                        Else
                            ap = 0.5 * PL1_pil_rett_B(dimbicch)
                        End If
                    Case tipo_bicch.pil_circolare
                        ap = 0.5 * PL1_pil_circ_A(dimbicch)
                    Case tipo_bicch.rastremato
                        If xoy = 0 Then
                            ap = 0.5 * PL1_bc_rastr_A(dimbicch)
                        Else
                            ap = 0.5 * PL1_bc_rastr_B(dimbicch)
                        End If
                    Case tipo_bicch.pil_formaLibera
                        If xoy = 0 Then
                            ap = 0.5 * PL1_pil_flib_bas(dimbicch)
                        Else
                            ap = 0.5 * PL1_pil_flib_alt(dimbicch)
                        End If
                End Select
                ' The same ratios as the square case, using the rectangular footing's offsets and
                ' height.
                rapp = (pil_y - ap) / PL1_pl_rett_H(dimpl) : rapp2 = (pil_x - ap) / PL1_pl_rett_H(dimpl)
        End Select

        ' rapp covers the c side when xoy is 0 and the f side otherwise. Only xoy = 0 writes an x
        ' flag.
        If rapp >= PL11_ozpC_rappPliToz Then
            If xoy = 0 Then
                PL9_ver(indpm).tos_x_sx = False
            Else
                PL9_ver(indpm).tos_y_sx = False
            End If
        Else
            If xoy = 0 Then
                PL9_ver(indpm).tos_x_sx = True
            Else
                PL9_ver(indpm).tos_y_sx = True
            End If
        End If
        ' rapp2 covers the d side when xoy is 0 and the e side otherwise. The threshold and flag
        ' rule are the same as above.
        If rapp2 >= PL11_ozpC_rappPliToz Then
            If xoy = 0 Then
                PL9_ver(indpm).tos_x_dx = False
            Else
                PL9_ver(indpm).tos_y_dx = False
            End If
        Else
            If xoy = 0 Then
                PL9_ver(indpm).tos_x_dx = True
            Else
                PL9_ver(indpm).tos_y_dx = True
            End If
        End If
    End Sub

End Module

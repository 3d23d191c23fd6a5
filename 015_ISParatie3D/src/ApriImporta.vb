' Loads a saved model from a text file into the module-level PR1 to PR5 variables that the rest of
' the program shares. FileApri reads the first line as a header through VersioneFileDati and
' returns the version text in ver. It then reads every remaining line and tries it against a long
' chain of keys with RecordFileDati, parsing the matched value into the variable or array slot
' picked by the indices in nrec. After the whole file is read it derives values that need several
' records at once: the distance between the two walls' X0 values, the copy of Dx zone data onto
' the Sx and Cn zones when PR1_BloccaZone is set, the minimum of the two Cn falda values, and the
' section sizes from vertex coordinates. The reader is closed in a Finally block, so it is
' released even when a parse or index error ends the load early.
Imports MideVan
Imports MideVan03.FunzioniBanali

Module ApriImporta

    Sub FileImportaAvvioProgramma()

    End Sub

    ''' <summary>
    ''' nomefile must name a readable file, because File.OpenRead is called before the Try and its
    ''' exception goes straight to the caller. ver is optional and ByRef; when supplied it receives
    ''' the r0 text taken from the first line. The routine never clears the PR globals, so any
    ''' variable or slot that no record in the file mentions keeps the value it had before the call.
    ''' </summary>
    Sub FileApri(ByVal nomefile As String, Optional ByRef ver As String = "")

        Dim stream As System.IO.FileStream
        ' Number format used by every Integer.Parse and Double.Parse below. If building it fails
        ' it stays Nothing, and the Parse calls then use the current culture's format instead.
        Dim FI As System.Globalization.NumberFormatInfo = Nothing

        Dim nrec As Integer()

        Dim Punto1 As G2dPunto
        Dim Punto2 As G2dPunto
        Dim Punto3 As G2dPunto

        Dim Stringa As String
        Dim valori As Double()
        Dim r0 As String
        Dim valore As String
        Dim lettore As System.IO.StreamReader
        Dim unita As String
        Dim ci As System.Globalization.CultureInfo
        Try
            ' A CultureInfo created with New is writable, so its NumberFormat can be changed. The
            ' separators are set to a point for decimals and a space for groups, so "1 234.5"
            ' parses as 1234.5 whatever the machine's regional settings are.
            ci = New System.Globalization.CultureInfo("it-IT")

            FI = ci.NumberFormat

            FI.NumberDecimalSeparator = "."

            FI.NumberGroupSeparator = " "
            FI.CurrencyDecimalSeparator = "."

            FI.CurrencyGroupSeparator = " "
        Catch ex As Exception
            FI = Nothing
        End Try

        ' The strings start as empty rather than Nothing before they are passed ByRef to
        ' VersioneFileDati and RecordFileDati.
        Stringa = ""
        r0 = ""
        unita = ""
        valore = ""

        ' nrec gets ten slots, 0 to 9, for the indices a record can carry; the code below reads at
        ' most nrec(0) to nrec(2). valori gets two slots, one X0 per wall, and only the
        ' wall-distance subtraction after the loop reads them.
        ReDim nrec(9)
        ReDim valori(1)

        ' There is no reader yet if opening fails, which is why this sits outside the Try/Finally
        ' that closes it.
        stream = System.IO.File.OpenRead(nomefile)
        lettore = New System.IO.StreamReader(stream)
        Try

        '  lettura formato e versione

        Stringa = lettore.ReadLine

        ' The header line is consumed here, so the record loop never tests it against a key. r0,
        ' as filled by VersioneFileDati, is passed back through ver.
        VersioneFileDati(Stringa, r0, unita)
        ver = r0

        ' lettura dei record
        While lettore.EndOfStream = False

            ' Each pass handles one line. RecordFileDati is called with one key after another.
            ' After a True result the code uses valore as the value text and nrec as the indices.
            ' Each later call with another key rewrites both, so a branch must use them before the
            ' next test runs.
            Stringa = lettore.ReadLine
            ' A line matching the two-space key lands in this empty branch, so none of the later
            ' keys are tried on it.
            If RecordFileDati(Stringa, "  ", valore, nrec) Then
            ElseIf RecordFileDati(Stringa, "mod_NumeroStep", valore, nrec) Then
                ' The zone copy and falda loops after the While run from 0 to PR1_step_num - 1,
                ' using the value left here by the last matching record. A value that is not an
                ' integer makes Integer.Parse throw and ends the load.
                PR1_step_num = (Integer.Parse(valore, FI))
            ElseIf RecordFileDati(Stringa, "mod_ZScavo_step", valore, nrec) Then
                ' nrec(0) is the step index. Arrays here and below are indexed as read and never
                ' resized, so an index past an array's upper bound raises an exception that ends
                ' the load once the Finally has closed the reader.
                PR1_step_scav(nrec(0)) = (Double.Parse(valore, FI))
            ElseIf RecordFileDati(Stringa, "mod_Descrizione_step", valore, nrec) Then
                PR1_step_nome(nrec(0)) = (valore)
            Else
                ' From here on the tests are separate Ifs rather than one ElseIf chain, so a
                ' single line is checked against each of these keys in turn. For the Blocca flags,
                ' values other than "1" and "0" leave the flag unchanged.
                If RecordFileDati(Stringa, "mod_colstraste1_ste", valore, nrec) Then
                    If valore = "1" Then
                        PR1_BloccaStep(nrec(0)) = True
                    ElseIf valore = "0" Then
                        PR1_BloccaStep(nrec(0)) = False
                    End If
                End If
                ' PR1_BloccaZone is one flag for the whole model. Only its value at the end of the
                ' file matters, because the copy of Dx zone data that it triggers runs after the
                ' While.
                If RecordFileDati(Stringa, "mod_colstrazona0", valore, nrec) Then
                    If valore = "1" Then
                        PR1_BloccaZone = True
                    ElseIf valore = "0" Then
                        PR1_BloccaZone = False
                    End If
                End If
                ' Zone records carry the zone in nrec(0): 0 writes the Dx arrays, 1 the Cn arrays
                ' and 2 the Sx arrays, and any other zone value is ignored. For this count record,
                ' nrec(1) is the step.
                If RecordFileDati(Stringa, "mod_NroStrati_zon_ste", valore, nrec) Then
                    If nrec(0) = 0 Then
                        PR1_strDx_num(nrec(1)) = (Integer.Parse(valore, FI))
                    ElseIf nrec(0) = 1 Then
                        PR1_strCn_num(nrec(1)) = (Integer.Parse(valore, FI))
                    ElseIf nrec(0) = 2 Then
                        PR1_strSx_num(nrec(1)) = (Integer.Parse(valore, FI))
                    End If
                ElseIf RecordFileDati(Stringa, "mod_Nome_zon_str_ste", valore, nrec) Then
                    If nrec(0) = 0 Then
                        PR1_strDx_txt(nrec(1), nrec(2)) = valore
                    ElseIf nrec(0) = 1 Then
                        PR1_strCn_txt(nrec(1), nrec(2)) = valore
                    ElseIf nrec(0) = 2 Then
                        PR1_strSx_txt(nrec(1), nrec(2)) = valore
                    End If
                ElseIf RecordFileDati(Stringa, "mod_Z0_zon_str_ste", valore, nrec) Then

                    If nrec(0) = 0 Then
                        PR1_strDx_Z0(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 1 Then
                        PR1_strCn_Z0(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 2 Then
                        PR1_strSx_Z0(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    End If
                ElseIf RecordFileDati(Stringa, "mod_coe_zon_str_ste", valore, nrec) Then

                    If nrec(0) = 0 Then
                        PR1_strDx_C(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 1 Then
                        PR1_strCn_C(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 2 Then
                        PR1_strSx_C(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    End If

                ElseIf RecordFileDati(Stringa, "mod_fi_zon_str_ste", valore, nrec) Then

                    If nrec(0) = 0 Then
                        PR1_strDx_Phi(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 1 Then
                        PR1_strCn_Phi(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 2 Then
                        PR1_strSx_Phi(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    End If

                ElseIf RecordFileDati(Stringa, "mod_su_zon_str_ste", valore, nrec) Then
                    If nrec(0) = 0 Then
                        PR1_strDx_Su(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 1 Then
                        PR1_strCn_Su(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 2 Then
                        PR1_strSx_Su(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    End If

                ElseIf RecordFileDati(Stringa, "mod_uu_zon_str_ste", valore, nrec) Then
                    ' The mapping is inverted compared with the Blocca flags: "0" sets Vdr True,
                    ' and every other value, "1" included, sets it False.
                    If nrec(0) = 0 Then
                        If valore = "0" Then
                            PR1_strDx_Vdr(nrec(1), nrec(2)) = True
                        Else
                            PR1_strDx_Vdr(nrec(1), nrec(2)) = False
                        End If

                    ElseIf nrec(0) = 1 Then
                        If valore = "0" Then
                            PR1_strCn_Vdr(nrec(1), nrec(2)) = True
                        Else
                            PR1_strCn_Vdr(nrec(1), nrec(2)) = False
                        End If

                    ElseIf nrec(0) = 2 Then
                        If valore = "0" Then
                            PR1_strSx_Vdr(nrec(1), nrec(2)) = True
                        Else
                            PR1_strSx_Vdr(nrec(1), nrec(2)) = False
                        End If

                    End If

                ElseIf RecordFileDati(Stringa, "mod_mecalc_ka_zon_str_ste", valore, nrec) Then
                    ' Code 1 selects Vculomb and code 2 selects Vnavfac; any other code clears
                    ' both, so at most one of the two flags is True for a slot. Only zones 0 (Dx)
                    ' and 2 (Sx) are handled, and zone 1 records for this key change nothing.
                    If nrec(0) = 0 Then
                        If valore = "1" Then
                            PR1_strDx_Vculomb(nrec(1), nrec(2)) = True
                            PR1_strDx_Vnavfac(nrec(1), nrec(2)) = False
                        ElseIf valore = "2" Then
                            PR1_strDx_Vculomb(nrec(1), nrec(2)) = False
                            PR1_strDx_Vnavfac(nrec(1), nrec(2)) = True
                        Else
                            PR1_strDx_Vculomb(nrec(1), nrec(2)) = False
                            PR1_strDx_Vnavfac(nrec(1), nrec(2)) = False
                        End If

                    ElseIf nrec(0) = 2 Then
                        If valore = "1" Then
                            PR1_strSx_Vculomb(nrec(1), nrec(2)) = True
                            PR1_strSx_Vnavfac(nrec(1), nrec(2)) = False
                        ElseIf valore = "2" Then
                            PR1_strSx_Vculomb(nrec(1), nrec(2)) = False
                            PR1_strSx_Vnavfac(nrec(1), nrec(2)) = True
                        Else
                            PR1_strSx_Vculomb(nrec(1), nrec(2)) = False
                            PR1_strSx_Vnavfac(nrec(1), nrec(2)) = False
                        End If

                    End If

                ElseIf RecordFileDati(Stringa, "mod_ka_1_i_zon_str_ste", valore, nrec) Then
                    ' These values are stored for zones 0 and 2 whether or not the matching method
                    ' flag is set for that slot.
                    If nrec(0) = 0 Then
                        PR1_strDx_Vculomb_inc(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 2 Then
                        PR1_strSx_Vculomb_inc(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    End If
                ElseIf RecordFileDati(Stringa, "mod_ka_2_i_zon_str_ste", valore, nrec) Then
                    If nrec(0) = 0 Then
                        PR1_strDx_Vnavfac_inc(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    ElseIf nrec(0) = 2 Then
                        PR1_strSx_Vnavfac_inc(nrec(1), nrec(2)) = Double.Parse(valore, FI)
                    End If

                Else
                    ' Inside this Else the PR3 keys are tested with separate Ifs, and then the
                    ' remaining keys are tried as one more ElseIf chain starting at
                    ' mod_NumeroParatie.
                    If RecordFileDati(Stringa, "mod_NroCedImposti", valore, nrec) Then
                        PR3_vp_num = (Integer.Parse(valore, FI))
                    End If
                    If RecordFileDati(Stringa, "mod_tv_cim", valore, nrec) Then
                        ' Codes 0, 1 and 2 map to tipo_vincP.orizzontale, verticale and
                        ' rotazionale. Any other code leaves the entry at nrec(0) as it was.
                        If valore = "0" Then
                            PR3_vp_tipo(nrec(0)) = tipo_vincP.orizzontale
                        ElseIf valore = "1" Then
                            PR3_vp_tipo(nrec(0)) = tipo_vincP.verticale
                        ElseIf valore = "2" Then
                            PR3_vp_tipo(nrec(0)) = tipo_vincP.rotazionale
                        End If

                    End If
                    If RecordFileDati(Stringa, "mod_val_cim", valore, nrec) Then
                        PR3_vp_valImp(nrec(0)) = Double.Parse(valore, FI)
                    End If
                    If RecordFileDati(Stringa, "mod_val_cim", valore, nrec) Then
                        PR3_vp_valImp(nrec(0)) = Double.Parse(valore, FI)
                    End If
                    If RecordFileDati(Stringa, "mod_ppa_cim", valore, nrec) Then

                        If valore = "0" Then
                            ' Only "0" and "1" are accepted, and the number itself is stored;
                            ' other text leaves the entry unchanged.
                            PR3_vp_DxSx(nrec(0)) = 0
                        ElseIf valore = "1" Then
                            PR3_vp_DxSx(nrec(0)) = 1
                        End If

                    End If
                    If RecordFileDati(Stringa, "mod_quo_cim", valore, nrec) Then
                        PR3_vp_Z0(nrec(0)) = Double.Parse(valore, FI)
                    End If
                    If RecordFileDati(Stringa, "mod_st0_cim", valore, nrec) Then

                        PR3_vp_stpIns(nrec(0)) = Integer.Parse(valore, FI)
                    End If
                    If RecordFileDati(Stringa, "mod_st1_cim", valore, nrec) Then
                        PR3_vp_stpEli(nrec(0)) = Integer.Parse(valore, FI)
                    End If


                    ' Only the value "2" sets PR2_prtSx; any other count, "1" included, clears it.
                    If RecordFileDati(Stringa, "mod_NumeroParatie", valore, nrec) Then
                        If valore = "2" Then
                            PR2_prtSx = True
                        Else
                            PR2_prtSx = False
                        End If

                    ElseIf RecordFileDati(Stringa, "mod_X0_paratia", valore, nrec) Then

                        ' X0 for wall nrec(0) goes into the local valori, and the two values are
                        ' combined into PR2_prt_dist after the loop. A wall index of 2 or more is
                        ' past the array's bound and raises an exception.
                        valori(nrec(0)) = Double.Parse(valore, FI)
                    ElseIf RecordFileDati(Stringa, "mod_Altezza_paratia", valore, nrec) Then
                        ' Wall records use nrec(0) = 0 for the Dx wall and 1 for the Sx wall, and
                        ' other values are ignored. Zone records differ: there 1 is Cn and 2 is
                        ' Sx.
                        If nrec(0) = 0 Then
                            PR2_prtDx_lung = Double.Parse(valore, FI)
                        ElseIf nrec(0) = 1 Then
                            PR2_prtSx_lung = Double.Parse(valore, FI)
                        End If

                    ElseIf RecordFileDati(Stringa, "mod_Z0_paratia", valore, nrec) Then
                        If nrec(0) = 0 Then
                            PR2_prtDx_Dz = Double.Parse(valore, FI)
                        ElseIf nrec(0) = 1 Then
                            PR2_prtSx_Dz = Double.Parse(valore, FI)
                        End If

                    ElseIf RecordFileDati(Stringa, "mod_NroPorz_paratia", valore, nrec) Then
                        If nrec(0) = 0 Then
                            PR2_prtDx_numConc = Integer.Parse(valore, FI)
                        ElseIf nrec(0) = 1 Then
                            PR2_prtSx_numConc = Integer.Parse(valore, FI)
                        End If

                    ElseIf RecordFileDati(Stringa, "mod_qrp_par_porz", valore, nrec) Then
                        If nrec(0) = 0 Then
                            PR2_prtDx_Z0sez(nrec(1)) = Double.Parse(valore, FI)
                        ElseIf nrec(0) = 1 Then
                            PR2_prtSx_Z0sez(nrec(1)) = Double.Parse(valore, FI)
                        End If

                    ElseIf RecordFileDati(Stringa, "mod_ps_par_tsez_porz", valore, nrec) Then
                        ' Three indices are used: nrec(1) picks the target array (0 for punSez, 1
                        ' for punSezV), nrec(0) picks the wall and nrec(2) picks the slot.
                        If nrec(1) = 0 Then
                            If nrec(0) = 0 Then
                                PR2_prtDx_punSez(nrec(2)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR2_prtSx_punSez(nrec(2)) = Integer.Parse(valore, FI)
                            End If

                        ElseIf nrec(1) = 1 Then
                            If nrec(0) = 0 Then
                                PR2_prtDx_punSezV(nrec(2)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR2_prtSx_punSezV(nrec(2)) = Integer.Parse(valore, FI)
                            End If
                        End If

                    Else
                        If RecordFileDati(Stringa, "mod_sda_par_porz", valore, nrec) Then


                            ' Only nrec(1) = 0 is handled. The wall test uses Else, so any nrec(0)
                            ' other than 0, not only 1, writes the Sx array. This If stands apart
                            ' from the chain below, so the same line is then also tried against
                            ' the section keys.
                            If nrec(1) = 0 Then
                                If nrec(0) = 0 Then
                                    PR2_prtDx_sezDiv(nrec(2)) = Integer.Parse(valore, FI)
                                Else
                                    PR2_prtSx_sezDiv(nrec(2)) = Integer.Parse(valore, FI)
                                End If
                            End If

                        End If

                        If RecordFileDati(Stringa, "NumeroSezioni", valore, nrec) Then
                            PR2_sez_numSez = (Integer.Parse(valore, FI))
                        ElseIf RecordFileDati(Stringa, "se3_TipoSezione_sez", valore, nrec) Then
                            ' The type text must match one of the three strings: "CIRCOLARE" maps
                            ' to palo and "TUBO CIRCOLARE" maps to tubo. Any other text leaves the
                            ' section's previous type, which the geometry loop after the While
                            ' then uses.
                            If valore = "RETTANGOLARE" Then
                                PR2_sez_tipoSez(nrec(0)) = tipo_sezione.rettangolare
                            ElseIf valore = "CIRCOLARE" Then
                                PR2_sez_tipoSez(nrec(0)) = tipo_sezione.palo
                            ElseIf valore = "TUBO CIRCOLARE" Then
                                PR2_sez_tipoSez(nrec(0)) = tipo_sezione.tubo
                            End If

                        ElseIf RecordFileDati(Stringa, "NroSezPerMetro_sez", valore, nrec) Then
                            PR2_sez_int(nrec(0)) = (Double.Parse(valore, FI))
                        ElseIf RecordFileDati(Stringa, "Z_sez_con_ver", valore, nrec) Then
                            ' nrec(0) is the section and nrec(2) is the vertex number from 0 to 3,
                            ' stored in PR2_Z_1 to PR2_Z_4. The geometry loop after the While
                            ' reads only the first three vertices.
                            If nrec(2) = 0 Then
                                PR2_Z_1(nrec(0)) = Double.Parse(valore, FI)
                            ElseIf nrec(2) = 1 Then
                                PR2_Z_2(nrec(0)) = Double.Parse(valore, FI)
                            ElseIf nrec(2) = 2 Then
                                PR2_Z_3(nrec(0)) = Double.Parse(valore, FI)
                            ElseIf nrec(2) = 3 Then
                                PR2_Z_4(nrec(0)) = Double.Parse(valore, FI)
                            End If

                        ElseIf RecordFileDati(Stringa, "Y_sez_con_ver", valore, nrec) Then
                            If nrec(2) = 0 Then
                                PR2_Y_1(nrec(0)) = Double.Parse(valore, FI)
                            ElseIf nrec(2) = 1 Then
                                PR2_Y_2(nrec(0)) = Double.Parse(valore, FI)
                            ElseIf nrec(2) = 2 Then
                                PR2_Y_3(nrec(0)) = Double.Parse(valore, FI)
                            ElseIf nrec(2) = 3 Then
                                PR2_Y_4(nrec(0)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "NroFer_sez", valore, nrec) Then
                            PR2_fer_Num(nrec(0)) = Integer.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "Z_sez_fer", valore, nrec) Then
                            ' These records use nrec(0) as the section and nrec(1) as the entry
                            ' within it, while PR2_fer_Num holds each section's entry count.
                            PR2_fer_Z(nrec(0), nrec(1)) = Double.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "Y_sez_fer", valore, nrec) Then
                            PR2_fer_y(nrec(0), nrec(1)) = Double.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "D_sez_fer", valore, nrec) Then
                            PR2_fer_Diam(nrec(0), nrec(1)) = Double.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_FaldaAttiva", valore, nrec) Then

                            ' Only "0" and "1" change PR1_fald. If it is True once the file is
                            ' read, the loop after the While fills PR1_faldCn_alt.
                            If valore = "0" Then
                                PR1_fald = False
                            ElseIf valore = "1" Then
                                PR1_fald = True
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_ZMonteFalda_par_ste", valore, nrec) Then
                            ' These are two separate Ifs: nrec(0) = 0 writes the Dx value and 1
                            ' writes the Sx value, with nrec(1) as the step.
                            If nrec(0) = 0 Then
                                PR1_faldDx_alt(nrec(1)) = Double.Parse(valore, FI)
                            End If
                            If nrec(0) = 1 Then
                                PR1_faldSx_alt(nrec(1)) = Double.Parse(valore, FI)
                            End If

                        ElseIf RecordFileDati(Stringa, "mod_ZValleFalda_par_ste", valore, nrec) Then

                            ' Both values go to the Cn side: nrec(0) = 0 fills alt1 and 1 fills
                            ' alt2. The step loop after the While keeps the smaller of the two in
                            ' PR1_faldCn_alt.
                            If nrec(0) = 0 Then
                                PR1_faldCn_alt1(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR1_faldCn_alt2(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_colfalste1_ste", valore, nrec) Then
                            If valore = "0" Then
                                PR1_faldBloc = False
                            ElseIf valore = "1" Then
                                PR1_faldBloc = True
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_NroTiranti_par", valore, nrec) Then
                            ' The PR4 tir records use the wall scheme: nrec(0) = 0 writes Dx, 1
                            ' writes Sx, and nrec(1) is the item.
                            If nrec(0) = 0 Then
                                PR4_tirDx_num = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_num = Integer.Parse(valore, FI)
                            End If

                        ElseIf RecordFileDati(Stringa, "mod_Z0_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDx_Z0(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_Z0(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Angolo_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDx_inc(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_inc(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Lunghezza_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDX_lunLib(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSX_lunLib(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Lungsigil_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDx_lunSig(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_lunSig(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Area_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDx_Aacc(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_Aacc(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Step0_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDx_stpIns(nrec(1)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_stpIns(nrec(1)) = Integer.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Step1_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDx_stpEli(nrec(1)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_stpEli(nrec(1)) = Integer.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_NroPerMetro_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDx_numM(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_numM(nrec(1)) = Double.Parse(valore, FI)
                            End If

                        ElseIf RecordFileDati(Stringa, "mod_TraveRipartizione_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDx_tr_sez(nrec(1)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_tr_sez(nrec(1)) = Integer.Parse(valore, FI)
                            End If


                        ElseIf RecordFileDati(Stringa, "mod_NumeroSchedeAncoraggio", valore, nrec) Then
                            ' PR4_schVin_num is a single model-wide count. Each tir item stores an
                            ' integer in PR4_tirDx_schVin or PR4_tirSx_schVin, while
                            ' PR4_schVin_phi is filled per entry by nrec(0).
                            PR4_schVin_num = Integer.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_DatiAncoraggio_par_tir", valore, nrec) Then

                            If nrec(0) = 0 Then
                                PR4_tirDx_schVin(nrec(1)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_schVin(nrec(1)) = Integer.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_DiametroPerf_sva", valore, nrec) Then
                            PR4_schVin_phi(nrec(0)) = Double.Parse(valore, FI)

                        ElseIf RecordFileDati(Stringa, "mod_TraveRipartizione_par_tir", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR4_tirDx_tr_sez(nrec(1)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR4_tirSx_tr_sez(nrec(1)) = Integer.Parse(valore, FI)
                            End If

                        ElseIf RecordFileDati(Stringa, "mod_NroPuntoni", valore, nrec) Then
                            ' The pun records carry only one index, nrec(0), with no Dx/Sx split.
                            PR4_pun_num = Integer.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_Z0_pun", valore, nrec) Then
                            PR4_pun_Z0(nrec(0)) = Double.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_Lunghezza_pun", valore, nrec) Then
                            PR4_pun_lung(nrec(0)) = Double.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_Rotazione_pun", valore, nrec) Then
                            PR4_pun_rot(nrec(0)) = Double.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_Step0_pun", valore, nrec) Then

                            PR4_pun_stpIns(nrec(0)) = Integer.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_Step1_pun", valore, nrec) Then

                            PR4_pun_stpEli(nrec(0)) = Integer.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_Sezione_pun", valore, nrec) Then
                            PR4_pun_sez(nrec(0)) = Integer.Parse(valore, FI)

                        ElseIf RecordFileDati(Stringa, "mod_NroCarichiUD_par", valore, nrec) Then
                            ' The cNas records use nrec(0) = 0 for Dx, 1 for Sx and nrec(1) for
                            ' the item.
                            If nrec(0) = 0 Then
                                PR5_cNasDx_num = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cNasSx_num = Integer.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Z0_par_cud", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cNasDx_Z0(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cNasSx_Z0(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Distanza_par_cud", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cNasDx_dist(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cNasSx_dist(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Larghezza_par_cud", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cNasDx_larg(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cNasSx_larg(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Carico1_par_cud", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cNasDx_int1(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cNasSx_int1(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Carico2_par_cud", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cNasDx_int2(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cNasSx_int2(nrec(1)) = Double.Parse(valore, FI)
                            End If

                        ElseIf RecordFileDati(Stringa, "mod_Carico_par_cud", valore, nrec) Then
                            ' A single mod_Carico_par_cud value is written to both int1 and int2,
                            ' so "15.0" sets both to 15.0. When Carico, Carico1 and Carico2 all
                            ' appear for one slot, the one latest in the file decides the value it
                            ' writes.
                            If nrec(0) = 0 Then
                                PR5_cNasDx_int1(nrec(1)) = Double.Parse(valore, FI)
                                PR5_cNasDx_int2(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cNasSx_int1(nrec(1)) = Double.Parse(valore, FI)
                                PR5_cNasSx_int2(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Step0_par_cud", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cNasDx_stpIns(nrec(1)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cNasSx_stpIns(nrec(1)) = Integer.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Step1_par_cud", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cNasDx_stpEli(nrec(1)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cNasSx_stpEli(nrec(1)) = Integer.Parse(valore, FI)
                            End If

                        ElseIf RecordFileDati(Stringa, "mod_NroCarichiCD_par", valore, nrec) Then
                            ' The cUnif records follow the same nrec(0)/nrec(1) scheme, with one
                            ' value per item.
                            If nrec(0) = 0 Then
                                PR5_cUnifDx_num = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cUnifSx_num = Integer.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Z0_par_ccd", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cUnifDx_Z0(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cUnifSx_Z0(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Carico_par_ccd", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cUnifDx_int(nrec(1)) = Double.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cUnifSx_int(nrec(1)) = Double.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Step0_par_ccd", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cUnifDx_stpIns(nrec(1)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cUnifSx_stpIns(nrec(1)) = Integer.Parse(valore, FI)
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_Step1_par_ccd", valore, nrec) Then
                            If nrec(0) = 0 Then
                                PR5_cUnifDx_stpEli(nrec(1)) = Integer.Parse(valore, FI)
                            ElseIf nrec(0) = 1 Then
                                PR5_cUnifSx_stpEli(nrec(1)) = Integer.Parse(valore, FI)
                            End If

                        ElseIf RecordFileDati(Stringa, "mod_carspec1_mcalc", valore, nrec) Then
                            ' Codes 0 to 4 map to nessuno, utente, DM, OPCM and NTC08. Any other
                            ' code leaves PR5_ssm_tipo unchanged.
                            If valore = "0" Then
                                PR5_ssm_tipo = tipo_sisma.nessuno
                            ElseIf valore = "1" Then
                                PR5_ssm_tipo = tipo_sisma.utente
                            ElseIf valore = "2" Then
                                PR5_ssm_tipo = tipo_sisma.DM
                            ElseIf valore = "3" Then
                                PR5_ssm_tipo = tipo_sisma.OPCM
                            ElseIf valore = "4" Then
                                PR5_ssm_tipo = tipo_sisma.NTC08
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_carspec1_metap", valore, nrec) Then

                            ' ConcDis and TotSez accept only "0" or "1" and store the number
                            ' itself.
                            If valore = "0" Then
                                PR5_ssm_ConcDis = 0
                            ElseIf valore = "1" Then
                                PR5_ssm_ConcDis = 1
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_carspec1_mcaap", valore, nrec) Then

                            If valore = "0" Then
                                PR5_ssm_TotSez = 0
                            ElseIf valore = "1" Then
                                PR5_ssm_TotSez = 1
                            End If
                        ElseIf RecordFileDati(Stringa, "mod_carspec1_mcaap1_alt", valore, nrec) Then
                            ' The remaining ssm values are single model-wide values with no nrec
                            ' index.
                            PR5_ssm_lung = Double.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_carspec1_st0", valore, nrec) Then
                            PR5_ssm_stpIns = Integer.Parse(valore, FI)
                        ElseIf RecordFileDati(Stringa, "mod_carspec1_st1", valore, nrec) Then
                            PR5_ssm_stpEli = Integer.Parse(valore, FI)
                        End If
                    End If
                End If
            End If
        End While

        ' This runs after all records are read and takes wall 0's X0 minus wall 1's X0, so 5.0 and
        ' 2.0 give 3.0. If the file has no X0 for wall 1, its slot stays 0 and the result equals
        ' wall 0's X0.
        PR2_prt_dist = valori(0) - valori(1)

        ' Because this runs after the whole file, record order does not affect it. For each step,
        ' the Sx and Cn counts and entries are overwritten from Dx. Sx receives every field,
        ' including the Vculomb and Vnavfac flags and inclinations, while Cn receives only txt,
        ' Z0, C, Phi, Su and Vdr. For example, PR1_step_num = 2 with PR1_strDx_num(0) = 3 copies
        ' j_str 0 to 2 for step 0.
        If PR1_BloccaZone = True Then
            For ins As Integer = 0 To PR1_step_num - 1
                PR1_strSx_num(ins) = PR1_strDx_num(ins)
                PR1_strCn_num(ins) = PR1_strDx_num(ins)
                ' The inner bound is the Dx count for the step, so Sx and Cn entries beyond it
                ' keep their earlier values.
                For j_str As Integer = 0 To PR1_strDx_num(ins) - 1

                    PR1_strSx_txt(j_str, ins) = PR1_strDx_txt(j_str, ins)
                    PR1_strCn_txt(j_str, ins) = PR1_strDx_txt(j_str, ins)
                    PR1_strSx_Z0(j_str, ins) = PR1_strDx_Z0(j_str, ins)
                    PR1_strCn_Z0(j_str, ins) = PR1_strDx_Z0(j_str, ins)
                    PR1_strSx_C(j_str, ins) = PR1_strDx_C(j_str, ins)

                    PR1_strSx_Phi(j_str, ins) = PR1_strDx_Phi(j_str, ins)
                    PR1_strSx_Su(j_str, ins) = PR1_strDx_Su(j_str, ins)

                    PR1_strSx_Vdr(j_str, ins) = PR1_strDx_Vdr(j_str, ins)

                    PR1_strSx_Vculomb(j_str, ins) = PR1_strDx_Vculomb(j_str, ins)
                    PR1_strSx_Vnavfac(j_str, ins) = PR1_strDx_Vnavfac(j_str, ins)
                    PR1_strSx_Vnavfac_inc(j_str, ins) = PR1_strDx_Vnavfac_inc(j_str, ins)
                    PR1_strSx_Vculomb_inc(j_str, ins) = PR1_strDx_Vculomb_inc(j_str, ins)


                    PR1_strCn_C(j_str, ins) = PR1_strDx_C(j_str, ins)

                    PR1_strCn_Phi(j_str, ins) = PR1_strDx_Phi(j_str, ins)
                    PR1_strCn_Su(j_str, ins) = PR1_strDx_Su(j_str, ins)

                    PR1_strCn_Vdr(j_str, ins) = PR1_strDx_Vdr(j_str, ins)

                Next j_str

            Next ins

        End If
        If PR1_fald Then
            For ins As Integer = 0 To PR1_step_num - 1

                ' This keeps the smaller of the two Cn values for each step, so alt1 = -3.5 and
                ' alt2 = -2.0 give -3.5.
                PR1_faldCn_alt(ins) = Math.Min(PR1_faldCn_alt1(ins), PR1_faldCn_alt2(ins))

            Next
        End If
        ' Dimensions are derived from the vertex coordinates for each of the first PR2_sez_numSez
        ' sections. A section whose type is none of the three listed gets no dimensions here.
        For isez As Integer = 0 To PR2_sez_numSez - 1
            If PR2_sez_tipoSez(isez) = tipo_sezione.rettangolare Then
                Punto1 = New G2dPunto(PR2_Z_1(isez), PR2_Y_1(isez))
                Punto2 = New G2dPunto(PR2_Z_2(isez), PR2_Y_2(isez))
                Punto3 = New G2dPunto(PR2_Z_3(isez), PR2_Y_3(isez))
                ' G2dPunto takes the Z coordinate first and Y second. B is the square root of
                ' G2d.DistanzaPuntoPunto2 between vertices 1 and 2, and H is the same between
                ' vertices 2 and 3.
                PR2_sez_rett_B(isez) = Math.Sqrt(G2d.DistanzaPuntoPunto2(Punto1, Punto2))
                PR2_sez_rett_H(isez) = Math.Sqrt(G2d.DistanzaPuntoPunto2(Punto2, Punto3))
            ElseIf PR2_sez_tipoSez(isez) = tipo_sezione.palo Then
                Punto1 = New G2dPunto(PR2_Z_1(isez), PR2_Y_1(isez))
                Punto3 = New G2dPunto(PR2_Z_3(isez), PR2_Y_3(isez))
                ' The radius is half the square root of G2d.DistanzaPuntoPunto2 between vertices 1
                ' and 3; vertex 2 plays no part.
                PR2_sez_pal_R(isez) = 0.5 * Math.Sqrt(G2d.DistanzaPuntoPunto2(Punto1, Punto3))
            ElseIf PR2_sez_tipoSez(isez) = tipo_sezione.tubo Then
                Punto1 = New G2dPunto(PR2_Z_1(isez), PR2_Y_1(isez))
                Punto3 = New G2dPunto(PR2_Z_3(isez), PR2_Y_3(isez))
                ' Only Re is derived for a tubo, using the same rule as for palo.
                PR2_sez_tubo_Re(isez) = 0.5 * Math.Sqrt(G2d.DistanzaPuntoPunto2(Punto1, Punto3))
            End If

        Next

        Finally
            ' Closing the StreamReader also closes the FileStream it wraps. This runs both on a
            ' normal exit and when a parse or index error leaves the loop early.
            lettore.Close()
        End Try

    End Sub

End Module

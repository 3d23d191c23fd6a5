' Writes the loads chapter of a bilingual report into rl. It starts with a top heading, then an
' optional section on surcharges on the ground, then an optional section on loads acting on the
' wall, and ends with a line naming the leading variable load type. All data comes from flags,
' counts and parallel arrays prefixed CAR1_, and from the switches rel_cb_15 and rel_cb_16. Each
' label is passed as an Italian/English pair with lc to lin_txt_. Each output line is a new
' RelEParagrafo built on rl, so the report shows items in the same order as the code below.
Imports OmniaDBOracle.Oracle
Imports MideVan.Base.IS_Geom
Imports MideVan.Base
Imports MideVan

Namespace TorreVik
Partial Module Relazione

#Region "CARICHI"

    ''' <summary>
    ''' Cap_Carichi takes the report object rl and the language selector lc and returns nothing. It
    ''' only reads the CAR1_ data and never changes it, so it can be called again on a fresh report
    ''' to produce the same chapter.
    ''' </summary>
    Sub Cap_Carichi(ByVal rl As MideVan.RelRelazione, ByVal lc As String)
        Dim par As MideVan.RelEParagrafo
        Dim tit As MideVan.RelETitolo
        Dim stilep As MideVan.RelStileTes

        ' stilet gets a character height of 8. The detail lines below use stilep, a RelStileTes
        ' with no properties set.
        Dim stilet As New MideVan.RelStileTes
        stilet.CarAltezza = 8
        stilep = New MideVan.RelStileTes

        ' The numeric argument of RelETitolo is 2 for the chapter, 3 for each section and 4 for
        ' each subsection, so new headings must use the matching value to nest correctly. A
        ' paragraph holding a single space follows most headings to leave a blank line.
        tit = New MideVan.RelETitolo(lin_txt_("- Carichi", "- Loads", lc), 2, rl)
        par = New MideVan.RelEParagrafo(rl)
        par.Inserisci(" ")


        ' The surcharge section needs rel_cb_15 and at least one of the concentrated or
        ' distributed load flags. If neither load kind is active, not even the section heading is
        ' written.
        If rel_cb_15 = True Then
            If CAR1_Tpun_si = True Or CAR1_Tnas_si = True Then
                tit = New MideVan.RelETitolo(lin_txt_("- Carichi sul Terreno", "- Surcharges", lc), 3, rl)
                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci(" ")
                If CAR1_Tpun_si = True Then
                    tit = New MideVan.RelETitolo(lin_txt_("- Carichi Puntiformi:", "- Concentrated Loads:", lc), 4, rl)
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci(" ")
                    ' When CAR1_Tpun_num is 0 the loop does not run, and only the subheading and
                    ' blank line appear. The printed number is i + 1, so array index 0 is shown as
                    ' "Carico 1". The arrays CAR1_Tpun_desc, _tipo, _z_tipo, _X, _Z and _N are all
                    ' read at the same index i and must have at least CAR1_Tpun_num entries.
                    For i = 0 To CAR1_Tpun_num - 1
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci("Carico " & (i + 1).ToString & ":")
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- descrizione = ", "- description = ", lc) & CAR1_Tpun_desc(i), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        ' The type value is turned into text and each underscore becomes a space.
                        ' For example, a value whose text is "A_B" prints as "A B". The same
                        ' conversion is used for every tipologia line and for the closing line.
                        par.Inserisci(vbTab & lin_txt_("- tipologia = ", "- type = ", lc) & CAR1_Tpun_tipo(i).ToString.Replace("_", " "), stilep)
                        ' A placement code of 0 means the load sits on the profile, so only the x
                        ' coordinate is printed. Any other code means a user-given level, and both
                        ' coordinates are printed as "x;z" in cm. For example, X = 120 and Z = 35
                        ' print "120;35 cm".
                        If CAR1_Tpun_z_tipo(i) = 0 Then
                            par = New MideVan.RelEParagrafo(rl)
                            par.Inserisci(vbTab & lin_txt_("- tipo inserimento = sul profilo", "- arrangement = on slope faces", lc), stilep)
                            par = New MideVan.RelEParagrafo(rl)
                            par.Inserisci(vbTab & lin_txt_("- coord. x = ", "- coord. x = ", lc) & CAR1_Tpun_X(i).ToString & " cm", stilep)
                        Else
                            par = New MideVan.RelEParagrafo(rl)
                            par.Inserisci(vbTab & lin_txt_("- tipo inserimento = quota utente", "- arrangement = custom level", lc), stilep)
                            par = New MideVan.RelEParagrafo(rl)
                            par.Inserisci(vbTab & lin_txt_("- coord. (x;z) = ", "- coord. (x;z) = ", lc) & CAR1_Tpun_X(i).ToString & ";" & CAR1_Tpun_Z(i).ToString & " cm", stilep)
                        End If
                        par = New MideVan.RelEParagrafo(rl)
                        ' A concentrated load's magnitude is labelled daN/cm. The distributed
                        ' loads further down use daN/cm2.
                        par.Inserisci(vbTab & lin_txt_("- intensità = ", "- magnitude = ", lc) & CAR1_Tpun_N(i).ToString & " daN/cm", stilep)
                    Next
                End If

                If CAR1_Tnas_si = True Then
                    tit = New MideVan.RelETitolo(lin_txt_("- Carichi Nastriformi:", "Linearly distributed Loads:", lc), 4, rl)
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci(" ")
                    ' This block has the same loop and numbering as the concentrated loads. Each
                    ' iteration reads the CAR1_Tnas_ arrays at index i, so all of them must hold
                    ' at least CAR1_Tnas_num entries.
                    For i = 0 To CAR1_Tnas_num - 1
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci("Carico " & (i + 1).ToString & ":")
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- descrizione = ", "- description = ", lc) & CAR1_Tnas_desc(i), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- tipologia = ", "- type = ", lc) & CAR1_Tnas_tipo(i).ToString.Replace("_", " "), stilep)
                        ' The stress distribution model line appears only when FEM_temp_ka is
                        ' False. Mode 0 prints Boussinesq and mode 1 prints the uniform infinite
                        ' load. For any other mode the paragraph is still created but nothing is
                        ' inserted into it, which leaves an empty line.
                        If FEM_temp_ka = False Then
                            par = New MideVan.RelEParagrafo(rl)
                            If CAR1_Tnas_modo(i) = 0 Then
                                par.Inserisci(vbTab & lin_txt_("- modello diffusione carico = Boussinesq", "- stress distribution model = Boussinesq", lc), stilep)
                            ElseIf CAR1_Tnas_modo(i) = 1 Then
                                par.Inserisci(vbTab & lin_txt_("- modello diffusione carico = carico uniforme infinitamente esteso", "- stress distribution model = uniform load", lc), stilep)
                            End If
                        End If
                        par = New MideVan.RelEParagrafo(rl)
                        ' Start and end abscissas are printed as "xi;xf" in cm, in the stored
                        ' order. The code does not sort or check them.
                        par.Inserisci(vbTab & lin_txt_("- estremi (xi;xf) = ", "- boundaries (xs;xe) = ", lc) & CAR1_Tnas_xi(i).ToString & ";" & CAR1_Tnas_xf(i).ToString & " cm", stilep)
                        ' Placement is decided in two steps. A z_tipo of 0 means the load is on
                        ' the profile, and then CAR1_Tnas_prz chooses the wording: 0 gives
                        ' "horizontal", and any other value gives "on slope faces". A non-zero
                        ' z_tipo prints the user level, with CAR1_Tnas_z shown in parentheses.
                        If CAR1_Tnas_z_tipo(i) = 0 Then
                            If CAR1_Tnas_prz(i) = 0 Then
                                par = New MideVan.RelEParagrafo(rl)
                                par.Inserisci(vbTab & lin_txt_("- tipo inserimento = sul profilo, orizzontale", "- arrangement = on the slope, horizontal", lc), stilep)
                            Else
                                par = New MideVan.RelEParagrafo(rl)
                                par.Inserisci(vbTab & lin_txt_("- tipo inserimento = sul profilo", "- arrangement = on slope faces", lc), stilep)
                            End If
                        Else
                            par = New MideVan.RelEParagrafo(rl)
                            par.Inserisci(vbTab & lin_txt_("- tipo inserimento = quota utente (z = ", "- arrangement = custom level (z = ", lc) & CAR1_Tnas_z(i).ToString & " cm)", stilep)
                        End If
                        ' A rectangular load (CAR1_Tnas_rett True) prints one magnitude taken from
                        ' int0. Otherwise the load is treated as varying along its length, and
                        ' int0 and int1 are printed as the start and end values. When the flag is
                        ' True, int1 is never shown.
                        If CAR1_Tnas_rett(i) = True Then
                            par = New MideVan.RelEParagrafo(rl)
                            par.Inserisci(vbTab & lin_txt_("- intensità = ", "- magnitude = ", lc) & CAR1_Tnas_int0(i).ToString & " daN/cm2", stilep)
                        Else
                            par = New MideVan.RelEParagrafo(rl)
                            par.Inserisci(vbTab & lin_txt_("- intensità iniziale = ", "- magnitude (start) = ", lc) & CAR1_Tnas_int0(i).ToString & " daN/cm2", stilep)
                            par = New MideVan.RelEParagrafo(rl)
                            par.Inserisci(vbTab & lin_txt_("- intensità finale = ", "- magnitude (end) = ", lc) & CAR1_Tnas_int1(i).ToString & " daN/cm2", stilep)
                        End If
                    Next
                End If
            End If
        End If

        ' With rel_cb_16 set, the wall section heading is written even if none of the wall load
        ' flags below is True.
        If rel_cb_16 = True Then

            tit = New MideVan.RelETitolo(lin_txt_("- Carichi sulla Struttura", "- Loads acting on the Wall", lc), 3, rl)
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci(" ")
            ' Loads on top of the wall need the master flag CAR1_Tst_si, and ncar then counts how
            ' many of the three slots are switched on. The count picks the layout: 0 writes
            ' nothing, 1 goes through a single ElseIf chain, and 2 or 3 use separate If blocks.
            If CAR1_Tst_si = True Then
                Dim ncar = 0
                If CAR1_Tst_1_si = True Then
                    ncar += 1
                End If
                If CAR1_Tst_2_si = True Then
                    ncar += 1
                End If
                If CAR1_Tst_3_si = True Then
                    ncar += 1
                End If
                ' With no slot active, nothing is written, not even the "top of the wall"
                ' subheading.
                If ncar = 0 Then

                ElseIf ncar = 1 Then
                    tit = New MideVan.RelETitolo(lin_txt_("- Carichi in Testa muro:", "- Loads on top of the wall:", lc), 4, rl)

                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci(lin_txt_("In testa al muro è applicata la seguente terna di sollecitazione:", "The following forces are acting on top of the wall:", lc))

                    ' ncar is 1 here, so the ElseIf chain prints exactly the one active slot. For
                    ' example, if only slot 3 is on, the first two tests fail and the "Load 3"
                    ' block runs. Slot 1 uses the fields without a number in their names
                    ' (CAR1_Tst_desc, _tipo, _N, _M, _T), while slots 2 and 3 use names containing
                    ' _2_ and _3_.
                    If CAR1_Tst_1_si = True Then
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(lin_txt_("Carico 1:", "Load 1:", lc))
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - descrizione = ", " - description = ", lc) & CAR1_Tst_desc, stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - tipologia = ", " - type = ", lc) & CAR1_Tst_tipo.ToString.Replace("_", " "), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        ' N, M and T are printed in daN, daN*cm and daN, each followed by the "per
                        ' module" suffix.
                        par.Inserisci(vbTab & lin_txt_(" - N = ", " - N = ", lc) & CAR1_Tst_N.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - M = ", " - M = ", lc) & CAR1_Tst_M.ToString & lin_txt_(" daN*cm a modulo", " daN*cm per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - T = ", " - T = ", lc) & CAR1_Tst_T.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                    ElseIf CAR1_Tst_2_si = True Then
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(lin_txt_("Carico 2:", "Load 2:", lc))
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - descrizione = ", " - description = ", lc) & CAR1_Tst_2_desc, stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - tipologia = ", " - type = ", lc) & CAR1_Tst_2_tipo.ToString.Replace("_", " "), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - N = ", " - N = ", lc) & CAR1_Tst_2_N.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - M = ", " - M = ", lc) & CAR1_Tst_2_M.ToString & lin_txt_(" daN*cm a modulo", " daN*cm per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - T = ", " - T = ", lc) & CAR1_Tst_2_T.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                    ElseIf CAR1_Tst_3_si = True Then
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(lin_txt_("Carico 3:", "Load 3:", lc))
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - descrizione = ", " - description = ", lc) & CAR1_Tst_3_desc, stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - tipologia = ", " - type = ", lc) & CAR1_Tst_3_tipo.ToString.Replace("_", " "), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - N = ", " - N = ", lc) & CAR1_Tst_3_N.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - M = ", " - M = ", lc) & CAR1_Tst_3_M.ToString & lin_txt_(" daN*cm a modulo", " daN*cm per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - T = ", " - T = ", lc) & CAR1_Tst_3_T.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                    End If
                Else

                    ' With two or three slots active, each active slot is checked on its own and
                    ' printed in the fixed order 1, 2, 3. For example, if slots 2 and 3 are on,
                    ' ncar is 2, the slot-1 block is skipped, and "Load 2" then "Load 3" follow
                    ' the same subheading.
                    tit = New MideVan.RelETitolo(lin_txt_("- Carichi in Testa muro:", "- Loads on top of the wall:", lc), 4, rl)
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci(lin_txt_("In testa al muro è applicata la seguente terna di sollecitazione:", "The following forces are acting on top of the wall:", lc))

                    If CAR1_Tst_1_si = True Then
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(lin_txt_("Carico 1:", "Load 1:", lc))
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - descrizione = ", " - description = ", lc) & CAR1_Tst_desc)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - tipologia = ", " - type = ", lc) & CAR1_Tst_tipo.ToString.Replace("_", " "), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - N = ", " - N = ", lc) & CAR1_Tst_N.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - M = ", " - M = ", lc) & CAR1_Tst_M.ToString & lin_txt_(" daN*cm a modulo", " daN*cm per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - T = ", " - T = ", lc) & CAR1_Tst_T.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                    End If

                    ' Slot 2 prints the same five lines as it does in the single-slot branch,
                    ' reading from the CAR1_Tst_2_ fields.
                    If CAR1_Tst_2_si = True Then
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(lin_txt_("Carico 2:", "Load 2:", lc))
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - descrizione = ", " - description = ", lc) & CAR1_Tst_2_desc, stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - tipologia = ", " - type = ", lc) & CAR1_Tst_2_tipo.ToString.Replace("_", " "), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - N = ", " - N = ", lc) & CAR1_Tst_2_N.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - M = ", " - M = ", lc) & CAR1_Tst_2_M.ToString & lin_txt_(" daN*cm a modulo", " daN*cm per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & " - T = " & CAR1_Tst_2_T.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                    End If

                    ' Slot 3 is checked last, so whenever it is active its block always comes
                    ' after slots 1 and 2.
                    If CAR1_Tst_3_si = True Then
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(lin_txt_("Carico 3:", "Load 3:", lc))
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - descrizione = ", " - description = ", lc) & CAR1_Tst_3_desc, stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - tipologia = ", " - type = ", lc) & CAR1_Tst_3_tipo.ToString.Replace("_", " "), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - N = ", " - N = ", lc) & CAR1_Tst_3_N.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - M = ", " - M = ", lc) & CAR1_Tst_3_M.ToString & lin_txt_(" daN*cm a modulo", " daN*cm per module", lc), stilep)
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_(" - T = ", " - T = ", lc) & CAR1_Tst_3_T.ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                    End If
                End If
            End If

            ' Point loads on the stem or footing appear only inside the rel_cb_16 section, and
            ' only when CAR1_Spun_si is True. The code does not require CAR1_Tst_si for them. Each
            ' iteration reads the CAR1_Spun_ arrays at index i, for i from 0 to CAR1_Spun_num - 1.
            If CAR1_Spun_si = True Then
                tit = New MideVan.RelETitolo(lin_txt_("- Carichi Puntuali:", "- Loads on the stem or the footing of the wall:", lc), 4, rl)
                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci(" ")
                For i = 0 To CAR1_Spun_num - 1
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci("Carico " & (i + 1).ToString & ":")
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci(vbTab & lin_txt_(" - descrizione = ", " - description = ", lc) & CAR1_Spun_desc(i), stilep)
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci(vbTab & lin_txt_(" - tipologia = ", " - type = ", lc) & CAR1_Spun_tipo(i).ToString.Replace("_", " "), stilep)

                    ' CAR1_Spun_x_tipo selects where the load acts. A value of 0 means the stem, 1
                    ' means the footing heel, and any other value falls to the final Else and is
                    ' reported as the footing toe.
                    If CAR1_Spun_x_tipo(i) = 0 Then ' su fusto
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- tipo inserimento = sul fusto", "- acting on = stem", lc), stilep)
                        ' posizione
                        Select Case CAR1_Spun_pos(i)
                            Case 0
                                par.Inserisci(lin_txt_(" (mezzeria)", " (centerline)", lc), stilep)
                            Case 1
                                par.Inserisci(lin_txt_(" (intradosso)", " (intrados)", lc), stilep)
                            Case 2
                                par.Inserisci(lin_txt_(" (estradosso)", " (extrados)", lc), stilep)
                        End Select
                        par = New MideVan.RelEParagrafo(rl)
                        ' On the stem the single coordinate is labelled z, but it still comes from
                        ' CAR1_Spun_X, the same array that gives x for footing loads.
                        par.Inserisci(vbTab & lin_txt_("- coord. z = ", "- coord. z = ", lc) & CAR1_Spun_X(i).ToString & " cm", stilep)
                    ElseIf CAR1_Spun_x_tipo(i) = 1 Then  ' a monte
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- tipo inserimento = sulla fondazione a monte", "- acting on = footing heel", lc), stilep)
                        ' posizione
                        Select Case CAR1_Spun_pos(i)
                            Case 0
                                par.Inserisci(lin_txt_(" (mezzeria)", " (centerline)", lc), stilep)
                            Case 1
                                par.Inserisci(lin_txt_(" (intradosso)", " (intrados)", lc), stilep)
                            Case 2
                                par.Inserisci(lin_txt_(" (estradosso)", " (extrados)", lc), stilep)
                        End Select
                        par = New MideVan.RelEParagrafo(rl)
                        ' A heel load prints its coordinate as x in cm, taken from CAR1_Spun_X.
                        par.Inserisci(vbTab & lin_txt_("- coord. x = ", "- coord. x = ", lc) & CAR1_Spun_X(i).ToString & " cm", stilep)
                    Else
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- tipo inserimento = sulla fondazione a valle", "- acting on = footing toe", lc), stilep)
                        ' posizione
                        Select Case CAR1_Spun_pos(i)
                            Case 0
                                par.Inserisci(lin_txt_(" (mezzeria)", " (centerline)", lc), stilep)
                            Case 1
                                par.Inserisci(lin_txt_(" (intradosso)", " (intrados)", lc), stilep)
                            Case 2
                                par.Inserisci(lin_txt_(" (estradosso)", " (extrados)", lc), stilep)
                        End Select
                        par = New MideVan.RelEParagrafo(rl)
                        par.Inserisci(vbTab & "- coord. x = " & CAR1_Spun_X(i).ToString & " cm", stilep)
                    End If
                    ' After the placement lines, every point load prints N, M and T per module in
                    ' daN, daN*cm and daN, whichever placement branch ran.
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci(vbTab & " - N = " & CAR1_Spun_N(i).ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci(vbTab & " - M = " & CAR1_Spun_M(i).ToString & lin_txt_(" daN*cm a modulo", " daN*cm per module", lc), stilep)
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci(vbTab & " - T = " & CAR1_Spun_T(i).ToString & lin_txt_(" daN a modulo", " daN per module", lc), stilep)
                Next
            End If
        End If

        ' The closing line depends only on the individual load flags. It does not check rel_cb_15,
        ' rel_cb_16 or CAR1_Tst_si, so it can appear even when both sections above were switched
        ' off. If no load flag is set, the chapter contains only its heading and a blank line,
        ' plus whichever empty section headings the switches allow.
        If CAR1_Tpun_si Or CAR1_Tnas_si Or CAR1_Tst_1_si Or CAR1_Tst_2_si Or CAR1_Tst_3_si Or CAR1_Spun_si Then
            par = New MideVan.RelEParagrafo(rl)
            ' CAR1_opzCar_tipo is printed after the label with underscores changed to spaces, like
            ' the tipologia lines. Unlike the load detail lines, this paragraph is written without
            ' stilep.
            par.Inserisci(lin_txt_("Considera come carico principale variabile (per coeff. psi) i casi di tipo: ", "The leading variable action type (for psi factors [NTC08 2.5.3 ]) is: ", lc) & CAR1_opzCar_tipo.ToString.Replace("_", " "))
        End If

    End Sub


#End Region

End Module
End Namespace

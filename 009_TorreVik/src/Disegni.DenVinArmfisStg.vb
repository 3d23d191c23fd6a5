' Draws wall-check result annotations onto a CAD drawing: a shear-key moment check, the reactions
' at each constraint, an anchor reinforcement check, and the global stability slip surface with
' its centre. Each routine returns early when its feature flag or result data is missing.
' Otherwise it builds a text block from module-level result arrays indexed by a case number,
' registers text styles in dis.Stili, and picks a colour from the pass/fail outcome. It then
' places a title box over a body box relative to a reference point. The language code lc selects
' English only when it equals "en" ignoring case; any other value gives Italian labels.
Imports System.Drawing
Imports MideVan
Imports MideVan.G2d
Imports MideVan.Cad
Imports MideVan.Geo

Namespace TorreVik
Partial Module Disegni

    ''' <summary>
    ''' Draws the shear-key pair of boxes for case ccas: a gradient title and a left-aligned body
    ''' listing acting moment, resisting moment and the factor from RIS_D_FS, all coloured by the
    ''' check outcome. Nothing is drawn when ESG1_dent_si is False.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_den(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal lc As String)

        Dim co As Color
        Dim ys As Double, y As Double
        Dim p As G2dPunto
        Dim ris As RisultatoVerificaMuro
        Dim txt As String
        Dim dsk, dst As CadStileTesto
        Dim t As String

        If Not ESG1_dent_si Then Return

        txt = ""

        ' The third argument True makes the comparison case-insensitive, so "EN" or "En" also
        ' select the English labels; every other code falls to the Italian branch.
        If String.Compare(lc, "en", True) = 0 Then

            ' Values are written with plain ToString and no rounding, unlike the other routines
            ' here, which round before printing.
            txt = "- Msd [daN*cm] = " & RIS_D_Ma(ccas).ToString() & vbNewLine
            txt &= "- Mrd [daN*cm] = " & RIS_D_Mr(ccas).ToString() & vbNewLine
            txt &= " - - - - - - - - - " & vbNewLine
            txt &= "      - sf = " & RIS_D_FS(ccas).ToString()

        Else

            txt = "- Mag [daN*cm] = " & RIS_D_Ma(ccas).ToString() & vbNewLine
            txt &= "- Mres [daN*cm] = " & RIS_D_Mr(ccas).ToString() & vbNewLine
            txt &= " - - - - - - - - - " & vbNewLine
            txt &= "      - fs = " & RIS_D_FS(ccas).ToString()

        End If

        dsk = New CadStileTesto()
        ' Body style: created with 0.5 where the title style uses 0.8, with a thin black border
        ' and a solid WhiteSmoke background; only its Indice is used later, when the body box is
        ' added.
        dsk = dis.Stili.AggiungiStileTesto(0.5, "Arial", True)
        dsk.UsaSfondo = True
        dsk.UsaBordo = True
        dsk.TrattoBordo.Spessore = 0.01
        dsk.RiempimentoBordo.Tipo = 0
        dsk.RiempimentoBordo.Colore = Color.Black
        dsk.RiempimentoSfondo.Colore = Color.WhiteSmoke

        dst = New CadStileTesto()
        ' Title style: green border, and a background that uses Tipo 2 with the two GradLin
        ' colours and an angle of 90.
        dst = dis.Stili.AggiungiStileTesto(0.8, "Arial", True)
        dst.UsaSfondo = True
        dst.UsaBordo = True
        dst.TrattoBordo.Spessore = 0.01
        dst.RiempimentoBordo.Tipo = 0
        dst.RiempimentoBordo.Colore = Color.Green
        dst.RiempimentoSfondo.Tipo = 2
        dst.RiempimentoSfondo.GradLinColore0 = Color.FromArgb(255, 255, 192, 255)
        dst.RiempimentoSfondo.GradLinColore1 = Color.White
        dst.RiempimentoSfondo.GradLinAngolo = 90

        ' Only the returned outcome is used here; -1, ys and y are passed along but not read
        ' afterwards in this routine.
        ris = RisultatiPerCaso(TipoVerificaMuro.Dente, ccas, -1, ys, y)

        t = lin_txt_("Dente", "Shear key", lc)

        ' Superata gives green, NonSuperata red, and any other outcome black; the same colour is
        ' used for the text of both boxes.
        Select Case ris
            Case RisultatoVerificaMuro.Superata
                co = Color.Green
            Case RisultatoVerificaMuro.NonSuperata
                co = Color.Red
            Case Else
                co = Color.Black
        End Select

        ' Both boxes hang off this reference point. The body's y offset plus its height, -45 + 31
        ' = -14, equals the title's y offset, so the two 70-wide boxes meet edge to edge.
        p = New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0))

        dis.AggiungiCasellaTesto(p.Traslato(10, -14), _
                                 70, 15, _
                                 t, _
                                 0, New Allineamento(), MCAdattamento.Espandi, _
                                 MarginiRett.Uguali(2), "", co, dst.Indice)

        dis.AggiungiCasellaTesto(p.Traslato(10, -45), _
                                 70, 31, _
                                 txt, _
                                 0, New Allineamento(-1, 0), MCAdattamento.Espandi, _
                                 MarginiRett.Uguali(2), "", co, _
                                 dsk.Indice)

    End Sub
    ''' <summary>
    ''' For each constraint 0 to VINC1_num - 1, draws a numbered title box and a body box with the
    ''' horizontal reaction and the moment reaction for case ccas. Nothing is drawn when VINC1_Si is
    ''' False.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_vin(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal lc As String)

        Dim p As G2dPunto
        Dim t As String
        Dim txt, txt1 As CadStileTesto

        If Not VINC1_Si Then Return

        For ic As Integer = 0 To VINC1_num - 1

            ' The height is set first because the x position is computed from it by CalcolaXprfV,
            ' which puts the boxes at the constraint's elevation.
            p = New G2dPunto(0.0, 0.0)
            p.y = VINC1_quota(ic)
            p.x = CalcolaXprfV(p.y)

            t = ""

            If String.Compare(lc, "en", True) = 0 Then t = "horiz. reac."
            If String.Compare(lc, "en", True) <> 0 Then t = "reaz. oriz."
            t = t & " [daN] = "
            ' Only the magnitude is printed, and the sign selects the direction character: -120.4
            ' prints "120" with character 8594, while 0 or +120.4 prints with 8592. Math.Round's
            ' default rounds halves to even, so 2.5 prints as 2.
            If RIS_Vin_reaz_h(ic, ccas) >= 0 Then
                t = t & Math.Round(RIS_Vin_reaz_h(ic, ccas)).ToString() & " " & Char.ConvertFromUtf32(8592)
            Else
                t = t & Math.Round(-RIS_Vin_reaz_h(ic, ccas)).ToString() & " " & Char.ConvertFromUtf32(8594)
            End If
            t = t & vbNewLine
            If String.Compare(lc, "en", True) = 0 Then t = t & "bend. reac."
            If String.Compare(lc, "en", True) <> 0 Then t = t & "reaz. momen."
            t = t & " [daN*cm] = "
            ' For the moment the test is reversed: negative values print their magnitude with
            ' character 8635, while zero and positive values use 8634.
            If RIS_Vin_reaz_m(ic, ccas) < 0 Then
                t = t & Math.Round(-RIS_Vin_reaz_m(ic, ccas)).ToString() & " " & Char.ConvertFromUtf32(8635)
            Else
                t = t & Math.Round(RIS_Vin_reaz_m(ic, ccas)).ToString() & " " & Char.ConvertFromUtf32(8634)
            End If

            ' Both styles are added again on every loop pass, one pair per constraint.
            txt = New CadStileTesto()
            txt = dis.Stili.AggiungiStileTesto(0.5, "Arial", True)
            txt.UsaSfondo = True
            txt.UsaBordo = True
            txt.TrattoBordo.Spessore = 0.01
            txt.RiempimentoBordo.Tipo = 0
            txt.RiempimentoBordo.Colore = Color.Black
            txt.RiempimentoSfondo.Colore = Color.WhiteSmoke

            txt1 = New CadStileTesto()
            txt1 = dis.Stili.AggiungiStileTesto(0.8, "Arial", True)
            txt1.UsaSfondo = True
            txt1.UsaBordo = True
            txt1.TrattoBordo.Spessore = 0.01
            txt1.RiempimentoBordo.Tipo = 0
            txt1.RiempimentoBordo.Colore = Color.Green

            ' tmp_dis_grad chooses between a solid LightGray title background and a Gray-to-White
            ' gradient.
            If Not tmp_dis_grad Then

                txt1.RiempimentoSfondo.Tipo = 0
                txt1.RiempimentoSfondo.Colore = Color.LightGray

            Else

                txt1.RiempimentoSfondo.Tipo = 2
                txt1.RiempimentoSfondo.GradLinColore0 = Color.Gray
                txt1.RiempimentoSfondo.GradLinColore1 = Color.White
                txt1.RiempimentoSfondo.GradLinAngolo = 90

            End If

            '***********************************************

            dis.AggiungiCasellaTesto(p.Traslato(-80, 42), _
                                     70, 15, _
                                     lin_txt_("Vincolo ", "Constraint ", lc) & (ic + 1).ToString(), _
                                     0, New Allineamento(), MCAdattamento.Espandi, _
                                     MarginiRett.Uguali(2), "", Color.Black, _
                                     txt1.Indice)

            dis.AggiungiCasellaTesto(p.Traslato(-80, 18), _
                                     70, 24, _
                                     t, _
                                     0, New Allineamento(-1, 0), MCAdattamento.Espandi, _
                                     MarginiRett.Uguali(2), "", Color.Black, _
                                     txt.Indice)

        Next

    End Sub
    ''' <summary>
    ''' Draws the anchor-reinforcement boxes for case ccas. The body lists the acting tension and/or
    ''' shear, a dashed separator, and then either a "not needed" note or the resistances with their
    ''' factors. Part a covers tension, with alfa and beta variants, and part b covers shear.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_armfis(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal lc As String)

        Dim co As Color
        Dim ys As Double, y As Double
        Dim p As G2dPunto
        Dim ris As RisultatoVerificaMuro, ris1 As RisultatoVerificaMuro, ris2 As RisultatoVerificaMuro
        Dim t As String, tit As String
        Dim txt, txt1 As CadStileTesto
        Dim ddt As Boolean, dds As Boolean

        If Not fe_armF_anccos_si Then Return

        '***********************************************

        t = ""

        ' The Td line appears only when part a is on and at least one of alfa or beta is on. The
        ' Vsd line has no trailing newline; the separator below supplies it.
        If fe_armF_anccos_arm_a_si Then
            If fe_armF_anccos_arm_a_alfa_si OrElse fe_armF_anccos_arm_a_beta_si Then
                t = t & "- Td [daN] = "
                t = t & Math.Round(RIS_AFis_tspt(ccas)).ToString()
                t = t & vbNewLine
            End If
        End If
        If fe_armF_anccos_arm_b_si Then
            t = t & "- Vsd [daN] = "
            t = t & Math.Round(RIS_AFis_ttag(ccas)).ToString()
        End If

        t = t & vbNewLine & " - - - - - - - - - " & vbNewLine

        ' The two-argument RisultatiPerCaso result is stored as a Boolean. When both flags are
        ' False, the body ends with the "not needed" text and no resistances are listed.
        ddt = RisultatiPerCaso(TipoVerificaMuro.ArmaturaFissaggioTiro, ccas)
        dds = RisultatiPerCaso(TipoVerificaMuro.ArmaturaFissaggioTaglio, ccas)

        If Not (ddt OrElse dds) Then

            If String.Compare(lc, "en", True) = 0 Then
                t = t & "verification not needed"
            Else
                t = t & "verifica non prevista"
            End If

        Else

            If fe_armF_anccos_arm_a_si Then
                If fe_armF_anccos_arm_a_alfa_si OrElse fe_armF_anccos_arm_a_beta_si Then
                    ' Resistances for part a are listed only when the check applies and the acting
                    ' tension is strictly positive. Zero tension adds nothing after the separator.
                    ' Factors are rounded to two decimals, so 1.456 prints as 1.46.
                    If ddt AndAlso RIS_AFis_tspt(ccas) > 0.0 Then
                        If fe_armF_anccos_arm_a_alfa_si Then
                            t = t & "- Trd,a [daN] = "
                            t = t & Math.Round(RIS_AFis_arm_a_r1(ccas)).ToString()
                            t = t & vbNewLine
                        End If
                        If fe_armF_anccos_arm_a_beta_si Then
                            t = t & "- Trd,b [daN] = "
                            t = t & Math.Round(RIS_AFis_arm_a_r2(ccas)).ToString()
                            t = t & vbNewLine
                        End If
                        If String.Compare(lc, "en", True) = 0 Then
                            t = t & "      - sf = " & Math.Round(RIS_AFis_arm_a_Fstr(ccas), 2).ToString()
                        Else
                            t = t & "      - fs = " & Math.Round(RIS_AFis_arm_a_Fstr(ccas), 2).ToString()
                        End If
                        t = t & vbNewLine
                    Else
                        'sollecitazione nulla: non verificato nulla
                    End If
                End If
            End If
            If fe_armF_anccos_arm_b_si Then
                ' Same rule for shear: Vrd and its factor appear only when dds is True and
                ' RIS_AFis_ttag is above zero.
                If dds AndAlso RIS_AFis_ttag(ccas) > 0.0 Then
                    t = t & "- Vrd [daN] = "
                    t = t & Math.Round(RIS_AFis_arm_b_rt(ccas)).ToString()
                    t = t & vbNewLine
                    If String.Compare(lc, "en", True) = 0 Then
                        t = t & "      - sf = " & Math.Round(RIS_AFis_arm_b_Fstr(ccas), 2).ToString()
                    Else
                        t = t & "      - fs = " & Math.Round(RIS_AFis_arm_b_Fstr(ccas), 2).ToString()
                    End If
                End If
            End If

        End If

        txt = New CadStileTesto()
        txt = dis.Stili.AggiungiStileTesto(0.5, "Arial", True)
        txt.UsaSfondo = True
        txt.UsaBordo = True
        txt.TrattoBordo.Spessore = 0.01
        txt.RiempimentoBordo.Tipo = 0
        txt.RiempimentoBordo.Colore = Color.Black
        txt.RiempimentoSfondo.Colore = Color.WhiteSmoke

        txt1 = New CadStileTesto()
        txt1 = dis.Stili.AggiungiStileTesto(0.8, "Arial", True)
        txt1.UsaSfondo = True
        txt1.UsaBordo = True
        txt1.TrattoBordo.Spessore = 0.01
        txt1.RiempimentoBordo.Tipo = 0
        txt1.RiempimentoBordo.Colore = Color.Green

        ' This title background is either a solid pale tint or a gradient of a similar tint to
        ' White, depending on tmp_dis_grad.
        If Not tmp_dis_grad Then

            txt1.RiempimentoSfondo.Tipo = 0
            txt1.RiempimentoSfondo.Colore = Color.FromArgb(255, 255, 242, 230)

        Else

            txt1.RiempimentoSfondo.Tipo = 2
            txt1.RiempimentoSfondo.GradLinColore0 = Color.FromArgb(255, 255, 224, 192)
            txt1.RiempimentoSfondo.GradLinColore1 = Color.White
            txt1.RiempimentoSfondo.GradLinAngolo = 90

        End If


        '***********************************************

        ris1 = RisultatiPerCaso(TipoVerificaMuro.ArmaturaFissaggioTiro, ccas, -1, ys, y)
        ris2 = RisultatiPerCaso(TipoVerificaMuro.ArmaturaFissaggioTaglio, ccas, -1, ys, y)
        ' The tension and shear outcomes are merged by CombinaTipoRisultati into one outcome,
        ' which sets a single colour for both boxes.
        ris = CombinaTipoRisultati(ris1, ris2)
        tit = lin_txt_("Arm. fissaggio ", "Anchor reinf. ", lc)

        Select Case ris
            Case RisultatoVerificaMuro.Superata
                co = Color.Green
            Case RisultatoVerificaMuro.NonSuperata
                co = Color.Red
            Case Else
                co = Color.Black
        End Select

        ' Anchored at the column-1 control point. Offsets 4 + 41 = 45 match the title's y offset,
        ' so the 50-wide boxes stack edge to edge.
        p = New G2dPunto(cp2_cx(1, 0), cp2_cz(1, 0))

        dis.AggiungiCasellaTesto(p.Traslato(-50, 45), _
                                 50, 15, _
                                 tit, _
                                 0, New Allineamento(), MCAdattamento.Espandi, _
                                 MarginiRett.Uguali(2), "", co, _
                                 txt1.Indice)

        dis.AggiungiCasellaTesto(p.Traslato(-50, 4), _
                                 50, 41, _
                                 t, _
                                 0, New Allineamento(-1, 0), MCAdattamento.Espandi, _
                                 MarginiRett.Uguali(2), "", co, _
                                 txt.Indice)

    End Sub
    ''' <summary>
    ''' Here ic indexes a stability result set: RIS_Sp_Ic(ic) picks the critical centre, and the
    ''' spcx/spcz arrays hold the slip-surface points. Draws the surface as a dashed polyline and
    ''' the centre as a circle, then a title and a body with method, centre number and factor.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_stg(ByVal dis As ICadDisegno, ByVal ic As Integer, ByVal lc As String)

        Dim py As G2dPunto, px As G2dPunto
        Dim pl As G2dPolilinea
        Dim cs As CadStileTratto
        Dim t0 As String
        Dim txt, dst As CadStileTesto
        Dim j As Integer, tr As Single()

        ' RIS_Sp_Ic(ic) is used below as an index into STB1_Ctr_x, STB1_Ctr_z and RIS_Sp_FsCen,
        ' and the last vertex is read at spnpt - 1. These two guards keep those indices at zero or
        ' above.
        If RIS_Sp_Ic(ic) < 0 Then Return
        If RIS_Sp_spnpt(ic) <= 0 Then Return

        '***********************************************

        cs = dis.Stili.AggiungiStileTratto(0.25, False)
        With cs.Tratto
            ' Dash pattern of two entries: a 1.0 segment followed by a 0.5 gap value, applied to
            ' the surface line.
            ReDim tr(1)
            tr(0) = 1.0
            tr(1) = 0.5
            .Tratteggio = tr
        End With

        cs.UsaRiempimento = False

        txt = New CadStileTesto()
        txt = dis.Stili.AggiungiStileTesto(0.5, "Arial", False)
        txt.UsaSfondo = True
        txt.UsaBordo = True
        txt.TrattoBordo.Spessore = 0.01
        txt.RiempimentoBordo.Tipo = 0
        txt.RiempimentoBordo.Colore = Color.Black
        txt.RiempimentoSfondo.Colore = Color.WhiteSmoke

        dst = New CadStileTesto()
        dst = dis.Stili.AggiungiStileTesto(0.8, "Arial", False)
        dst.UsaSfondo = True
        dst.UsaBordo = True
        dst.TrattoBordo.Spessore = 0.01
        dst.RiempimentoBordo.Tipo = 0
        dst.RiempimentoBordo.Colore = Color.Green

        If Not tmp_dis_grad Then

            dst.RiempimentoSfondo.Tipo = 0
            dst.RiempimentoSfondo.Colore = Col.MoltiplicaAlpha(Color.LightGreen, 1.0!)

        Else

            dst.RiempimentoSfondo.Tipo = 2
            dst.RiempimentoSfondo.GradLinColore0 = Color.DarkGreen
            dst.RiempimentoSfondo.GradLinColore1 = Color.White
            dst.RiempimentoSfondo.GradLinAngolo = 90

        End If

        ' The polyline gets one vertex per stored surface point, in storage order.
        pl = New G2dPolilinea(RIS_Sp_spnpt(ic))
        For j = 0 To RIS_Sp_spnpt(ic) - 1
            pl.Vertice(j) = New G2dPunto(RIS_Sp_spcx(ic, j), RIS_Sp_spcz(ic, j))
        Next

        py = New G2dPunto(STB1_Ctr_x(RIS_Sp_Ic(ic)), _
                          STB1_Ctr_z(RIS_Sp_Ic(ic)))

        ' If the check applies, a factor above 1 colours the surface and circle green; a factor of
        ' 1 or less, including exactly 1.0, colours them red. When the check does not apply, both
        ' are LightGray.
        If RisultatiPerCaso(TipoVerificaMuro.GeoStabilitaGlobale, ic) Then

            If RIS_Sp_FsCen(ic, RIS_Sp_Ic(ic)) > 1 Then

                ' The dashed style is active only for the polyline. Resetting to line style 1 and
                ' hatch 0 before AggiungiCerchio draws the radius-15 centre circle without the
                ' dash pattern.
                dis.Stili.AttivaStileTratto(cs.Indice)
                dis.AggiungiPolilinea(pl, String.Empty, Color.Green)
                dis.Stili.AttivaStileTratto(1)
                dis.Stili.AttivaStileRetino(0)
                dis.AggiungiCerchio(py, 15.0, String.Empty, Color.Green)

            Else

                dis.Stili.AttivaStileTratto(cs.Indice)
                dis.AggiungiPolilinea(pl, String.Empty, Color.Red)
                dis.Stili.AttivaStileTratto(1)
                dis.Stili.AttivaStileRetino(0)
                dis.AggiungiCerchio(py, 15.0, String.Empty, Color.Red)

            End If

        Else

            dis.Stili.AttivaStileTratto(cs.Indice)
            dis.AggiungiPolilinea(pl, String.Empty, Color.LightGray)
            dis.Stili.AttivaStileTratto(1)
            dis.Stili.AttivaStileRetino(0)
            dis.AggiungiCerchio(py, 15.0, String.Empty, Color.LightGray)

        End If

        ' The labels are placed relative to the surface's last vertex rather than the circle
        ' centre.
        px = New G2dPunto(RIS_Sp_spcx(ic, RIS_Sp_spnpt(ic) - 1), _
                            RIS_Sp_spcz(ic, RIS_Sp_spnpt(ic) - 1))

        dis.Stili.AttivaStileTesto(dst.Indice)

        ' Offsets follow the same stacking: 18 + 24 = 42, the title's y offset.
        dis.AggiungiCasellaTesto(px.Traslato(-35, 42), _
                                 70, 15, _
                                 lin_txt_("Stab. globale ", "Global stab. ", lc), _
                                 0, New Allineamento(), MCAdattamento.Espandi, _
                                 MarginiRett.Uguali(2), "", Color.Black, _
                                 dst.Indice)

        '********************************************

        t0 = String.Empty

        If String.Compare(lc, "en", True) = 0 Then

            t0 = "Method: "
            ' A method value outside the two listed cases leaves the label with nothing after
            ' "Method: " or "Metodo: ".
            Select Case RIS_Sp_Mc(ic)
                Case MCalPendioEquLimite.Fellenius
                    t0 = t0 & "Fellenius"
                Case MCalPendioEquLimite.Bishop
                    t0 = t0 & "Bishop simpl."
            End Select
            t0 = t0 & Environment.NewLine
            ' The centre is shown 1-based, so internal index 0 prints as 1.
            t0 = t0 & String.Format("Center: {0}", RIS_Sp_Ic(ic) + 1)
            t0 = t0 & Environment.NewLine
            ' N2 formats with two decimals and group separators of the current culture, so 1.234
            ' prints as 1.23.
            t0 = t0 & String.Format("Safety fact.: {0:N2}", RIS_Sp_FsCen(ic, RIS_Sp_Ic(ic)))

        Else

            t0 = "Metodo: "
            Select Case RIS_Sp_Mc(ic)
                Case MCalPendioEquLimite.Fellenius
                    t0 = t0 & "Fellenius"
                Case MCalPendioEquLimite.Bishop
                    t0 = t0 & "Bishop sempl."
            End Select
            t0 = t0 & Environment.NewLine
            t0 = t0 & String.Format("Centro: {0}", RIS_Sp_Ic(ic) + 1)
            t0 = t0 & Environment.NewLine
            t0 = t0 & String.Format("Fattore di sic.: {0:N2}", RIS_Sp_FsCen(ic, RIS_Sp_Ic(ic)))

        End If

        dis.Stili.AttivaStileTesto(txt.Indice)
        dis.Stili.AttivaStileTesto(txt.Indice)

        ' This call omits the style index argument that the other boxes pass; txt was made the
        ' active text style just before it.
        dis.AggiungiCasellaTesto(px.Traslato(-35, 18), _
                                  70, 24, _
                                  t0, _
                                  0, New Allineamento(-1, 0), MCAdattamento.Espandi, _
                                  MarginiRett.Uguali(2), "", Color.Black)

    End Sub

End Module
End Namespace

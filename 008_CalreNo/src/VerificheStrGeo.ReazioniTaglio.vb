' Computes foundation checks for plinths and the beams joining them: reinforcement and stirrup
' spacing for a beam, moment and shear at a section from pile reactions or from soil pressure, the
' centroid of a trapezoidal pressure block, and resisting shear without shear reinforcement. Every
' routine reads the shared global tables (PL1_, PL4_, PL7_, PL9_, PL10_). Each returns its results
' through ByRef arguments or writes them into PL9_tra. The flags PL5_DM_ok, PL5_EC_ok and
' PL5_NTC_ok choose the formulas and are tested in that order, so the first one that is true wins.
' CalcolaReazioneTerreno and CalcolaReazioneTerreno_magr both delegate lever arms to
' CentroPressioniX, and CalcolaReazionePali gets a per-pile factor from
' CoefficienteRiduzioneTaglioPali.
Partial Module VerificheStrGeo
    ''' <summary>
    ''' Takes the section of beam indtr from its type, then computes Afr, Afstaf and the stirrup
    ''' spacing mrd1_mrd with the formulas of the first active PL5 flag. It stores these, together
    ''' with the three input forces, in PL9_tra(indtr).
    ''' </summary>
    Public Sub CalcoloArmTraveColl(ByVal msg As MideVan.IMsgEsecuzione, ByVal ttr As tipo_trave, ByVal indtr As Integer, ByVal ipm0 As Integer, ByVal ipm1 As Integer, ByVal Norm As Double, ByVal Tag As Double, ByVal NormNTC As Double)

        Dim baseplinto As Double, Afstaf As Double, Afr As Double, Afmin As Double, Atr As Double, ll As Double, mrd As Double, rid As Double, mrd1_mrd As Double, ordd1_ordd As Double
        Dim H1 As Double, Passo As Double
        Dim p0 As MideVan.G2dPunto, p1 As MideVan.G2dPunto, messaggio As String
        p0 = New MideVan.G2dPunto(CalreNo.PL1_x_plinto(ipm0), CalreNo.PL1_y_plinto(ipm0))
        p1 = New MideVan.G2dPunto(CalreNo.PL1_x_plinto(ipm1), CalreNo.PL1_y_plinto(ipm1))
        messaggio = ""

        ' DistanzaPuntoPunto2 is taken as a squared distance, so its root gives the distance
        ' between the two plinth points ipm0 and ipm1.
        ll = Math.Sqrt(MideVan.G2d.DistanzaPuntoPunto2(p0, p1))

        'calcolo armature fasce
        Select Case ttr
            ' The width comes from table A and the height from table B, both indexed through
            ' PL1_puntat_trave. Any other ttr value leaves baseplinto and H1 at 0.
            Case tipo_trave.rettangolare
                baseplinto = PL1_tr_rett_A(PL1_puntat_trave(indtr))
                H1 = PL1_tr_rett_B(PL1_puntat_trave(indtr))

            ' For this type the height is read from the d table instead of a B table.
            Case tipo_trave.aT
                baseplinto = PL1_tr_aT_A(PL1_puntat_trave(indtr))
                H1 = PL1_tr_aT_d(PL1_puntat_trave(indtr))

        End Select
        ' If none of the three flags is set, Afr, Afstaf and mrd1_mrd stay 0 and those zeros are
        ' stored below.
        If PL5_DM_ok Then
            Afr = Norm / (10 * PL4_DM_acc_fyd)
            ' Example with H1=50 and baseplinto=30: (50-3)/30=1.567, so 0.1*(1+0.235)*30 = 3.705.
            Afstaf = 0.1 * (1 + 0.15 * ((H1 - 3) / baseplinto)) * baseplinto

            Passo = 0.8 * H1 - 3
            rid = 1000
            mrd = 33
            ordd1_ordd = 1000
            ' mrd1_mrd starts at 10000 and each If below can only lower it, so it ends as the
            ' smallest of Passo, rid, mrd and ordd1_ordd. With H1=50, Passo is 37, so the result
            ' is 33.
            mrd1_mrd = 10000
            If (mrd1_mrd > Passo) Then mrd1_mrd = Passo
            If (mrd1_mrd > rid) Then mrd1_mrd = rid
            If (mrd1_mrd > mrd) Then mrd1_mrd = mrd
            If (mrd1_mrd > ordd1_ordd) Then mrd1_mrd = ordd1_ordd
        ElseIf PL5_EC_ok Then
            ' In this branch Afr is based on the shear Tag rather than on Norm.
            Afr = Tag / PL4_EC_acc_fyd
            Passo = 0.85 * H1
            rid = 0.85 * baseplinto
            mrd = 30.0#
            ordd1_ordd = 15 * PL6_tra_phi

            ' The same minimum chain is used here. Example with H1=40, baseplinto=30 and
            ' PL6_tra_phi=1.6: the candidates are 34, 25.5, 30 and 24, so mrd1_mrd=24.
            mrd1_mrd = 10000
            If (mrd1_mrd > Passo) Then mrd1_mrd = Passo
            If (mrd1_mrd > rid) Then mrd1_mrd = rid
            If (mrd1_mrd > mrd) Then mrd1_mrd = mrd
            If (mrd1_mrd > ordd1_ordd) Then mrd1_mrd = ordd1_ordd

            ' Afstaf depends on the spacing chosen above. With H1=40 and spacing 24: 1.5*400/100 =
            ' 6, and 6*24/100 = 1.44.
            Afstaf = 1.5 * (H1 * 10) / 100 * mrd1_mrd / 100
        ElseIf PL5_NTC_ok Then
            Atr = H1 * baseplinto
            Afr = NormNTC / PL4_NTC_acc_fyd
            Passo = 0.8 * H1
            mrd = 33.0#
            ' Example with H1=30: Passo is 24, which is below 33, so the spacing is 24 and Afstaf
            ' = 4.5*0.24 = 1.08.
            mrd1_mrd = Math.Min(Passo, mrd)

            Afstaf = 1.5 * (H1 * 10) / 100 * mrd1_mrd / 100
        End If
        ' passoS receives the minimum spacing. Nmax, Tmax and NmaxNTC are stored as passed in,
        ' whichever branch ran.
        With CalreNo.PL9_tra(indtr)
            .travi_Afr = Afr
            .travi_Afstaf = Afstaf
            .travi_passoS = mrd1_mrd
            .travi_Nmax = Norm
            .travi_Tmax = Tag
            .travi_NmaxNTC = NormNTC
        End With
    End Sub

    ''' <summary>
    ''' For load case indcas and combination indses, sums the pile reactions of plinth ipm that lie
    ''' beyond the moment section and beyond the shear section on the side chosen by sxodx, along
    ''' direction xoy. It then subtracts the share of plinth and backfill weight on that side.
    ''' TagAgRid is the shear with each pile weighted by CoefficienteRiduzioneTaglioPali; the weight
    ''' share enters it unreduced.
    ''' </summary>
    Public Sub CalcolaReazionePali(ByVal ipm As Integer, ByVal indcas As Integer, ByVal indses As Integer, _
                                   ByVal basx As Double, ByVal xfilPil As Double, ByVal xsezMom As Double, ByVal xsezTag As Double, _
                                   ByVal xoy As Integer, ByVal sxodx As Integer, _
                                   ByRef MomAg As Double, ByRef TagAg As Double, ByRef TagAgRid As Double)

        Dim Ipl As Integer, tipopl As CalreNo.tipo_plinto
        Dim i As Integer, riduzTag As Double, dep As Double, Pplinto As Double, Preint As Double, PplintoAgMom As Double, PreintAgMom As Double, PplintoAgTag As Double, PreintAgTag As Double
        Dim hpiueff As Double, hfer As PL9_info_fer, zmed As Double, hpiueffnum As Integer
        Dim ic As Integer, alf As Double, s As Integer

        Ipl = PL1_puntat_plinto(ipm)
        tipopl = PL1_tipo_plinto(ipm)
        ' The outputs are accumulated with repeated additions, so they must start from zero on
        ' every call.
        MomAg = 0
        TagAg = 0
        TagAgRid = 0

        ' For the y direction only the three section coordinates change sign. Pile coordinates
        ' from PL10 are used as stored.
        If xoy = 1 Then
            xfilPil = -xfilPil
            xsezMom = -xsezMom
            xsezTag = -xsezTag
        End If

        Select Case tipopl
            Case tipo_plinto.quadrato
                ' The default effective depth is 0.9*H. When bars are found (m_nfer > 0), H -
                ' m_zmed replaces it: with H=80 and m_zmed=6 that gives 74 instead of 72.
                hpiueff = 0.9 * PL1_pl_quad_H(Ipl)
                hfer = New PL9_info_fer
                ' Fills hfer with the bars of this plinth in direction xoy at coordinate 0. The
                ' result decides hpiueff just below.
                Call FerriInPlintoQuad(Ipl, 0.0#, 0, xoy, hfer)
                If hfer.m_nfer > 0 Then
                    hpiueff = PL1_pl_quad_H(Ipl) - hfer.m_zmed
                End If
                ' Pile index i addresses both the PL10 coordinates and the pali_ result arrays of
                ' PL9_ver(ipm), so the two tables must list the piles in the same order.
                For i = 0 To PL10_quad_num_paliplinto(Ipl) - 1
                    If xoy = 0 Then
                        ' The factor depends on the pile's distance from xfilPil compared with
                        ' hpiueff.
                        riduzTag = CoefficienteRiduzioneTaglioPali(xfilPil, PL10_quad_x_palo(Ipl, i), hpiueff)
                        If sxodx = 0 Then '=sx
                            ' With sxodx=0, piles left of the section add their force times the
                            ' arm plus their own Momy. Example: section at 50, pile at -40, force
                            ' 200 gives 90*200=18000 before Momy.
                            If PL10_quad_x_palo(Ipl, i) < xsezMom Then
                                MomAg = MomAg + (xsezMom - PL10_quad_x_palo(Ipl, i)) * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                MomAg = MomAg + PL9_ver(ipm).pali_Momy(indcas, indses, i)
                            End If
                            ' The shear counts piles left of xsezTag. TagAgRid adds the same
                            ' forces scaled by riduzTag, from 0.25 to 1.
                            If PL10_quad_x_palo(Ipl, i) < xsezTag Then
                                TagAg = TagAg + PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                TagAgRid = TagAgRid + riduzTag * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                            End If
                        Else
                            ' The mirror case takes piles right of the section. The arm is pile
                            ' minus section, the pile moment is subtracted, and the shear
                            ' contributions are negative.
                            If PL10_quad_x_palo(Ipl, i) > xsezMom Then
                                MomAg = MomAg + (-xsezMom + PL10_quad_x_palo(Ipl, i)) * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                MomAg = MomAg - PL9_ver(ipm).pali_Momy(indcas, indses, i)
                            End If
                            If PL10_quad_x_palo(Ipl, i) > xsezTag Then
                                TagAg = TagAg - PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                TagAgRid = TagAgRid - riduzTag * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                            End If
                        End If
                    Else
                        ' In y, sxodx=0 selects piles whose y exceeds the negated section
                        ' coordinate, with Momx and the signs of the x branch's other side.
                        riduzTag = CoefficienteRiduzioneTaglioPali(xfilPil, PL10_quad_y_palo(Ipl, i), hpiueff)
                        If sxodx = 0 Then '= dx
                            If PL10_quad_y_palo(Ipl, i) > xsezMom Then
                                MomAg = MomAg + (-xsezMom + PL10_quad_y_palo(Ipl, i)) * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                MomAg = MomAg - PL9_ver(ipm).pali_Momx(indcas, indses, i)
                            End If
                            If PL10_quad_y_palo(Ipl, i) > xsezTag Then
                                TagAg = TagAg - PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                TagAgRid = TagAgRid - riduzTag * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                            End If
                        Else
                            If PL10_quad_y_palo(Ipl, i) < xsezMom Then
                                MomAg = MomAg + (xsezMom - PL10_quad_y_palo(Ipl, i)) * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                MomAg = MomAg + PL9_ver(ipm).pali_Momx(indcas, indses, i)
                            End If
                            If PL10_quad_y_palo(Ipl, i) < xsezTag Then
                                TagAg = TagAg + PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                TagAgRid = TagAgRid + riduzTag * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                            End If
                        End If
                    End If
                Next i
            ' Same accumulation as the square case, reading the rett tables for depth, bars and
            ' pile positions.
            Case tipo_plinto.rettangolare   'rettangolare
                hpiueff = 0.9 * PL1_pl_rett_H(Ipl)
                hfer = New PL9_info_fer
                Call FerriInPlintoRett(Ipl, 0.0#, 0, xoy, hfer)
                If hfer.m_nfer > 0 Then
                    hpiueff = PL1_pl_rett_H(Ipl) - hfer.m_zmed
                End If
                For i = 0 To PL10_rett_num_paliplinto(Ipl) - 1
                    If xoy = 0 Then
                        riduzTag = CoefficienteRiduzioneTaglioPali(xfilPil, PL10_rett_x_palo(Ipl, i), hpiueff)
                        If sxodx = 0 Then '=sx
                            If PL10_rett_x_palo(Ipl, i) < xsezMom Then
                                MomAg = MomAg + (xsezMom - PL10_rett_x_palo(Ipl, i)) * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                MomAg = MomAg + PL9_ver(ipm).pali_Momy(indcas, indses, i)
                            End If
                            If PL10_rett_x_palo(Ipl, i) < xsezTag Then
                                TagAg = TagAg + PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                TagAgRid = TagAgRid + riduzTag * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                            End If
                        Else
                            If PL10_rett_x_palo(Ipl, i) > xsezMom Then
                                MomAg = MomAg + (-xsezMom + PL10_rett_x_palo(Ipl, i)) * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                MomAg = MomAg - PL9_ver(ipm).pali_Momy(indcas, indses, i)
                            End If
                            If PL10_rett_x_palo(Ipl, i) > xsezTag Then
                                TagAg = TagAg - PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                TagAgRid = TagAgRid - riduzTag * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                            End If
                        End If
                    Else
                        riduzTag = CoefficienteRiduzioneTaglioPali(xfilPil, PL10_rett_y_palo(Ipl, i), hpiueff)
                        If sxodx = 0 Then '= dx
                            If PL10_rett_y_palo(Ipl, i) > xsezMom Then
                                MomAg = MomAg + (-xsezMom + PL10_rett_y_palo(Ipl, i)) * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                MomAg = MomAg - PL9_ver(ipm).pali_Momx(indcas, indses, i)
                            End If
                            If PL10_rett_y_palo(Ipl, i) > xsezTag Then
                                TagAg = TagAg - PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                TagAgRid = TagAgRid - riduzTag * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                            End If
                        Else
                            If PL10_rett_y_palo(Ipl, i) < xsezMom Then
                                MomAg = MomAg + (xsezMom - PL10_rett_y_palo(Ipl, i)) * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                MomAg = MomAg + PL9_ver(ipm).pali_Momx(indcas, indses, i)
                            End If
                            If PL10_rett_y_palo(Ipl, i) < xsezTag Then
                                TagAg = TagAg + PL9_ver(ipm).pali_Norm(indcas, indses, i)
                                TagAgRid = TagAgRid + riduzTag * PL9_ver(ipm).pali_Norm(indcas, indses, i)
                            End If
                        End If
                    End If
                Next i
        End Select

        ' Both weights are scaled by the load-case multiplier PL2_coeffMolt(indcas). The PL11
        ' flags are passed on to the weight functions.
        Pplinto = PesoPlinto(ipm, PL11_ConsideraPPcls) * PL2_coeffMolt(indcas)
        Preint = PesoReinterro(ipm, PL11_ConsideraPPreinterro) * PL2_coeffMolt(indcas)
        Dim braccio As Double = 0, braccio1 As Double = 0, xsxplim As Double = 0, brac_xsxplim As Double, brac1_xsxplim As Double, xdxplim As Double = 0, brac_xdxplim As Double, brac1_xdxplim As Double
        ' xsxplim and xdxplim are the lengths from the plinth edge at -basx/2 or +basx/2 to the
        ' moment and shear sections. Example: basx=200, section at 30, sxodx=0 and xoy=0 give 130.
        If sxodx = 0 Then
            If xoy = 0 Then  'bx verso dx
                xsxplim = 0.5 * basx + xsezMom
                xdxplim = 0.5 * basx + xsezTag
            Else
                xsxplim = 0.5 * basx - xsezMom
                xdxplim = 0.5 * basx - xsezTag
            End If
        Else
            If xoy = 0 Then  'bx verso dx
                xsxplim = 0.5 * basx - xsezMom
                xdxplim = 0.5 * basx - xsezTag
            Else
                xsxplim = 0.5 * basx + xsezMom
                xdxplim = 0.5 * basx + xsezTag
            End If
        End If

        ' The weight is treated as spread evenly over basx, so the share is proportional to
        ' length. With a length of 130 out of 200, 0.65 of each weight is taken.
        PplintoAgMom = Pplinto * xsxplim / basx
        PreintAgMom = Preint * xsxplim / basx
        PplintoAgTag = Pplinto * xdxplim / basx
        PreintAgTag = Preint * xdxplim / basx
        ' The weight share acts at mid-length of its strip. A share of 65 over a length of 130
        ' removes 65*65=4225 from the moment, on either side.
        MomAg = MomAg - (PplintoAgMom + PreintAgMom) * (0.5 * xsxplim)
        ' The weight share always carries the opposite sign to the pile contributions on the same
        ' side. For example, with xoy=0 and sxodx=0 the piles were added, so the weight is
        ' subtracted.
        If xoy = 0 Then 'x
            If sxodx = 0 Then 'sx
                TagAg = TagAg - (PplintoAgTag + PreintAgTag)
                TagAgRid = TagAgRid - (PplintoAgTag + PreintAgTag)
            Else
                TagAg = TagAg + (PplintoAgTag + PreintAgTag)
                TagAgRid = TagAgRid + (PplintoAgTag + PreintAgTag)
            End If
        Else
            If sxodx = 0 Then 'sx
                TagAg = TagAg + (PplintoAgTag + PreintAgTag)
                TagAgRid = TagAgRid + (PplintoAgTag + PreintAgTag)
            Else
                TagAg = TagAg - (PplintoAgTag + PreintAgTag)
                TagAgRid = TagAgRid - (PplintoAgTag + PreintAgTag)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns 0.25 when the pile is within d/2 of xfilPil, 1 beyond 2d, and dep/(2d) in between,
    ''' which matches both ends. Example with d=60: dep=20 gives 0.25, 90 gives 0.75, 150 gives 1.
    ''' With d=0 any nonzero distance gives 1.
    ''' </summary>
    Private Function CoefficienteRiduzioneTaglioPali(ByVal xfilPil As Double, ByVal xPal As Double, ByVal d As Double) As Double
        Dim f1 As Double, f2 As Double
        Dim dep As Double

        f1 = 0.5 * d
        f2 = 2.0# * d
        dep = Math.Abs(xfilPil - xPal)
        If dep < f1 Then
            Return 0.25
        ElseIf dep > f2 Then
            Return 1
        Else
            Return dep / f2
        End If

    End Function

    ''' <param name="basx">larghezza in direzione x</param>
    ''' <param name="alty">larghezza in direzione y</param>
    ''' <param name="xsezMom">coordinata in x di filo palo o colonna verso sx</param>
    ''' <param name="xsezTag">coordinata in x di filo palo o colonna verso dx</param>
    ''' <param name="sxodx">verticale in sx o verticale in dx</param>
    Public Sub CalcolaReazioneTerreno(ByVal basx As Double, ByVal alty As Double, ByVal xsezMom As Double, ByVal xsezTag As Double, ByVal sxodx As Integer, _
                                                ByVal Nor As Double, ByVal Mom As Double, ByRef bracxMom As Double, _
                                                ByRef risultMom As Double, ByRef risultTag As Double)
        Dim lrif As Double, msx As Double, msy As Double, ssx As Double, ssy As Double, sdx As Double, sdy As Double, mdx As Double, mdy As Double, xsx As Double, xdx As Double, xsy As Double, xdy As Double
        Dim r As Boolean, multy As Double, xu As Double, yu As Double, dx As Double, x_r As Double, textout As String
        Dim ac As Integer, s As Integer, ysx As Double, ydx As Double, risult1 As Double, y_r As Double

        ' The call fills lrif, ssx, xsx and sdx by reference, with Nor passed negated. The code
        ' below treats lrif to xsx as the loaded stretch, with ssx at lrif and sdx at xsx. Each
        ' result is minus the trapezoid area times alty.
        If Not MideVan.Sdc.CalcolaSigmaSezRettaParz(alty, basx, -Nor, Mom, lrif, ssx, xsx, sdx) Then msx = 0.0#
        ' With sxodx=1 the part of the stretch between the section and xsx is taken. A section
        ' outside the half-width, or at or beyond xsx, gives zero.
        If sxodx = 1 Then   'verticale di sx
            If xsezMom <= -0.5 * basx OrElse xsezMom >= 0.5 * basx Then
                bracxMom = 0 : risultMom = 0
            ElseIf xsezMom >= xsx Then
                bracxMom = 0 : risultMom = 0
            ElseIf xsezMom <= lrif Then
                risultMom = -0.5 * (ssx + sdx) * (xsx - lrif) * alty
                ' When the section lies before lrif the whole block is taken, with its arm at 2/3
                ' of the stretch. Example: lrif=-50, xsx=100, section -80 gives -50+100+80=130.
                bracxMom = lrif + (xsx - lrif) * 2.0# / 3.0# - xsezMom
            Else
                ' For a section inside the stretch, the value at the section is interpolated
                ' between the two ends. The arm is the trapezoid centroid measured from the
                ' section.
                dx = MideVan.Mat.InterpolaLin(xsezMom, lrif, ssx, xsx, sdx)
                risultMom = -0.5 * (dx + sdx) * (xsx - xsezMom) * alty
                Dim bx As Double = CentroPressioniX(xsx - xsezMom, dx, sdx)
                bracxMom = bx
            End If
            ' The shear uses the same cut as the moment, at xsezTag, without computing an arm.
            If xsezTag <= -0.5 * basx OrElse xsezTag >= 0.5 * basx Then
                risultTag = 0
            ElseIf xsezTag >= xsx Then
                risultTag = 0
            ElseIf xsezTag <= lrif Then
                risultTag = -0.5 * (ssx + sdx) * (xsx - lrif) * alty
            Else
                dx = MideVan.Mat.InterpolaLin(xsezTag, lrif, ssx, xsx, sdx)
                risultTag = -0.5 * (dx + sdx) * (xsx - xsezTag) * alty
            End If

        Else
            ' Otherwise the part between lrif and the section is taken. A section at or before
            ' lrif gives zero.
            If xsezMom <= -0.5 * basx OrElse xsezMom >= 0.5 * basx Then
                bracxMom = 0 : risultMom = 0
            ElseIf xsezMom <= lrif Then
                bracxMom = 0 : risultMom = 0
            ElseIf xsezMom >= xsx Then
                risultMom = -0.5 * (sdx + ssx) * (xsx - lrif) * alty
                ' This equals xsezMom - lrif - (xsx-lrif)/3. Example: lrif=-50, xsx=100, section
                ' 120 gives 120+50-50=120.
                bracxMom = xsezMom - (xsx - (xsx - lrif) * 2.0# / 3.0#)
            Else
                dx = MideVan.Mat.InterpolaLin(xsezMom, lrif, ssx, xsx, sdx)
                risultMom = -0.5 * (dx + ssx) * (xsezMom - lrif) * alty
                Dim bx As Double = CentroPressioniX(xsezMom - lrif, ssx, dx)
                ' CentroPressioniX measures from the lrif end of the strip, so the arm to the
                ' section is the strip length minus that distance.
                bracxMom = xsezMom - lrif - bx
            End If
            If xsezTag <= -0.5 * basx OrElse xsezTag >= 0.5 * basx Then
                risultTag = 0
            ElseIf xsezTag <= lrif Then
                risultTag = 0
            ElseIf xsezTag >= xsx Then
                risultTag = -0.5 * (sdx + ssx) * (xsx - lrif) * alty
            Else
                dx = MideVan.Mat.InterpolaLin(xsezTag, lrif, ssx, xsx, sdx)
                risultTag = -0.5 * (dx + ssx) * (xsezTag - lrif) * alty
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the distance of the centroid of a trapezoid of width bx, heights hsx (left) and hdx
    ''' (right), from its left end. It splits the shape into a rectangle of the smaller height and a
    ''' triangle whose centroid lies bx/3 from the taller side. A zero or negative width, or two
    ''' zero heights, returns the Double default 0.
    ''' </summary>
    Public Function CentroPressioniX(ByVal bx As Double, ByVal hsx As Double, ByVal hdx As Double) As Double
        Dim afil As Double, xaf As Double, h As Double
        Dim bfil As Double
        afil = 0 : xaf = 0.0#
        If bx <= 0.0# Or (hsx = 0 And hdx = 0) Then
        ElseIf hsx <> hdx Then
            h = Math.Abs(0.5 * ((hsx - hdx)) * bx)
            bfil = Math.Min(Math.Abs(hsx), Math.Abs(hdx)) * bx
            afil = bfil + h
            If Math.Abs(hsx) > Math.Abs(hdx) Then
                ' Example with bx=30, hsx=10, hdx=4: h=90, bfil=120, afil=210, so xaf =
                ' 30*(60+30)/210 = 12.86. This is the same as 30*(10+8)/(3*14).
                xaf = bx * (0.5 * bfil + 1.0# * h / 3.0#) / afil
            Else
                xaf = bx * (0.5 * bfil + 2.0# * h / 3.0#) / afil
            End If
            Return xaf
        Else
            ' Equal heights make a rectangle, whose centroid is at mid-width.
            afil = Math.Abs(hsx * bx)
            xaf = 0.5 * bx
            Return xaf
        End If
    End Function


    ''' <summary>
    ''' Same single-section logic as CalcolaReazioneTerreno, for one coordinate xsez that gives both
    ''' the result and its arm. There is no check against the half-width, so only the lrif and xsx
    ''' limits give zero.
    ''' </summary>
    Public Sub CalcolaReazioneTerreno_magr(ByVal basx As Double, ByVal alty As Double, ByVal xsez As Double, ByVal sxodx As Integer, _
                                                ByVal Nor As Double, ByVal Mom As Double, ByRef bracx As Double, ByRef risult As Double)
        Dim lrif As Double, msx As Double, msy As Double, ssx As Double, ssy As Double, sdx As Double, sdy As Double, mdx As Double, mdy As Double, xsx As Double, xdx As Double, xsy As Double, xdy As Double
        Dim r As Boolean, multy As Double, xu As Double, yu As Double, dx As Double, x_r As Double, textout As String
        Dim ac As Integer, s As Integer, ysx As Double, ydx As Double, risult1 As Double, y_r As Double

        If Not MideVan.Sdc.CalcolaSigmaSezRettaParz(alty, basx, -Nor, Mom, lrif, ssx, xsx, sdx) Then msx = 0.0#
        If sxodx = 1 Then   'verticale di sx
            If xsez >= xsx Then
                bracx = 0 : risult = 0
            ElseIf xsez <= lrif Then
                risult = -0.5 * (ssx + sdx) * (xsx - lrif) * alty
                bracx = lrif + (xsx - lrif) * 2.0# / 3.0# - xsez
            Else
                dx = MideVan.Mat.InterpolaLin(xsez, lrif, ssx, xsx, sdx)
                risult = -0.5 * (dx + sdx) * (xsx - xsez) * alty
                ' The arm is measured from xsez, because CentroPressioniX starts its strip at the
                ' section.
                bracx = CentroPressioniX(xsx - xsez, dx, sdx)
            End If
        Else
            If xsez <= lrif Then
                bracx = 0 : risult = 0
            ElseIf xsez >= xsx Then
                risult = -0.5 * (sdx + ssx) * (xsx - lrif) * alty
                bracx = xsez - (xsx - (xsx - lrif) * 2.0# / 3.0#)
            Else
                dx = MideVan.Mat.InterpolaLin(xsez, lrif, ssx, xsx, sdx)
                risult = -0.5 * (dx + ssx) * (xsez - lrif) * alty
                bracx = xsez - lrif - CentroPressioniX(xsez - lrif, ssx, dx)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the resisting shear through tagRes and, for NTC only, tagResNonRid. The width and
    ''' the bars are taken for direction xoy and section coordinate coosez.
    ''' </summary>
    Public Function CalcolaTaglioResistente(ByVal indpm As Integer, ByVal coosez As Double, ByVal xoy As Integer, ByRef tagRes As Double, ByRef tagResNonRid As Double) As Double
        Dim rho As Double, A As Double, alfa As Double, baseplinto As Double, altezza As Double, cnf_sup As Double, cnf_inf As Double, nbx As Integer, nby As Integer
        Dim ac As Integer, fer As New PL9_info_fer, Afer As Double, Nbtag As Double, testo1 As String, ds As Double, AsinV As Double, n As Double

        Select Case PL1_tipo_plinto(indpm)
            Case tipo_plinto.quadrato    'quadrato
                If xoy = 0 Then
                    baseplinto = PL1_pl_quad_A(PL1_puntat_plinto(indpm))
                    ' n is the width divided by the first PL7 table entry for this direction,
                    ' rounded. No call uses it.
                    n = Math.Round(baseplinto / PL7_quad_camp_numCam(PL1_puntat_plinto(indpm), 0, 0))
                Else
                    baseplinto = PL1_pl_quad_B(PL1_puntat_plinto(indpm))
                    n = Math.Round(baseplinto / PL7_quad_camp_numCam(PL1_puntat_plinto(indpm), 0, 1))
                End If
                altezza = PL1_pl_quad_H(PL1_puntat_plinto(indpm))
                ' The bars are requested for direction 1 - xoy, so an x-direction check reads the
                ' other bar index.
                Call FerriInPlintoQuad(PL1_puntat_plinto(indpm), coosez, 0, 1 - xoy, fer)
            Case tipo_plinto.rettangolare  'rettangolare
                If xoy = 0 Then
                    baseplinto = PL1_pl_rett_A(PL1_puntat_plinto(indpm))
                    n = Math.Round(baseplinto / PL7_rett_camp_numCam(PL1_puntat_plinto(indpm), 0, 0))
                Else
                    baseplinto = PL1_pl_rett_B(PL1_puntat_plinto(indpm))
                    n = Math.Round(baseplinto / PL7_rett_camp_numCam(PL1_puntat_plinto(indpm), 0, 1))
                End If
                altezza = PL1_pl_rett_H(PL1_puntat_plinto(indpm))
                Call FerriInPlintoRett(PL1_puntat_plinto(indpm), coosez, 0, 1 - xoy, fer)
        End Select

        ' Both outputs are reset, so any branch that does not set them returns 0. tagResNonRid is
        ' set only by the NTC branch.
        tagRes = 0.0#
        tagResNonRid = 0
        ' The checks run in the order DM ultimate, DM allowable, EC, NTC. Every branch uses the
        ' effective depth altezza minus fer.m_zmed.
        If PL5_DM_ok And PL4_DM_SLU_ok Then
            tagRes = MideVan.NorDM16gen96.SluTagNoArmVrd(PL4_DM_cls_Rck(0), PL4_DM_cls_gammac(0), fer.m_afer, baseplinto, altezza - fer.m_zmed, 1)
        ElseIf PL5_DM_ok And PL4_DM_TA_ok Then
            ' This branch uses no library call: with d=74 and width 200 it gives 0.9*74*200 =
            ' 13320.
            tagRes = 0.9 * (altezza - fer.m_zmed) * baseplinto
        ElseIf PL5_EC_ok Then
            tagRes = MideVan.NorEC2p1v2010.SluTagNoArmVrdc(PL4_EC_cls_fck(0), PL4_EC_cls_gammac(0), fer.m_afer, baseplinto, altezza - fer.m_zmed, 0)
        ElseIf PL5_NTC_ok Then
            Dim d As Double
            d = altezza - fer.m_zmed
            tagRes = MideVan.NorNTC14gen08.SluTagNoArmVrd(PL4_NTC_cls_fck(0), PL4_NTC_cls_gammac(0), fer.m_afer, baseplinto, d, 0)
            ' This equals 0.25*b*d*fcd(0). Example: b=100, d=50, fcd=2 gives 2500.
            tagResNonRid = 0.5 * baseplinto * d * 0.5 * PL4_NTC_cls_fcd(0)
        End If
    End Function
End Module

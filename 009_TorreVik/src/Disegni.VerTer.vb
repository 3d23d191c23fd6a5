' Draws the geotechnical checks panel of a CAD sheet for one load case. The panel is a two-column
' grid of text boxes below Yp, where each section pairs a heading with a multi-line result for
' bearing capacity, pile axial loads, sliding, pile transverse loads, overturning and global
' stability; a rotated panel title and a coloured status disc complete it. Each section asks
' RisultatiPerCaso for the outcome of its check type for case ccas, folds it into the running
' total rvg through CombinaTipoRisultati, and builds its text from the per-case RIS_* result
' arrays, which must already hold values for ccas. Option Compare Text makes every string
' comparison here case-insensitive, including the "en" language tests, so "EN" also selects
' English. Headings follow lingua_codice through lin_txt_, while most result texts follow the lc
' argument, so the two languages can differ.
Option Compare Text

Imports IS_Geotecnica.Module1_geo
Imports MideVan
Imports MideVan.G2d

Namespace TorreVik
Partial Module Disegni
#Region "Verifiche"
    ''' <summary>
    ''' ccas indexes the per-case result arrays and Yp sets the vertical position of the grid, whose
    ''' row anchors run from Yp - 100 up to Yp - 15; lc chooses English when it equals "en" and
    ''' Italian for any other value.
    ''' </summary>
    Public Sub DisegnaVerTer(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal Yp As Double, ByVal lc As String)
        Dim DatoCalcolo1 As Double
        Dim DatoCalcolo2 As Double
        Dim InterasseCol As Double
        Dim LarghezzaCasella As Double
        Dim pre As Double
        Dim ppr As Double
        Dim Yu As Double
        Dim rvg As RisultatoVerificaMuro
        Dim stile_txt As CadStileTesto = New CadStileTesto
        Dim stile_ris As CadStileTesto = New CadStileTesto
        Dim stile_txt2 As CadStileTesto = New CadStileTesto

        ' pre and ppr are used only to widen the column spacing below; Yu = 100 is the total
        ' height shared by the four rows of boxes.
        pre = 20
        ppr = 125
        Yu = 100
        ' The second column sits half of the gap between cp2_cx(1,0) and cp2_cx(2,0), plus 145, to
        ' the right of the first; for example with 300 and 200 the offset is (100 + 145) * 0.5 =
        ' 122.5.
        InterasseCol = (cp2_cx(0 + 1, 0) - cp2_cx(0 + 1 + 1, 0) + (ppr + pre)) * 0.5
        ' Every box has the same width: the gap between cp2_cx(2,0) and cp2_cx(3,0) plus 20, e.g.
        ' 200 - 100 + 20 = 120.
        LarghezzaCasella = (cp2_cx(2, 0) - cp2_cx(2 + 1, 0) + 20)

        ' DatoCalcolo1 is the height of a heading row.
        DatoCalcolo1 = 15
        ' The result rows get what is left of Yu after two heading rows, halved: (100 - 2 * 15) *
        ' 0.5 = 35, so 35 + 15 + 35 + 15 fills exactly 100.
        DatoCalcolo2 = (Yu - 2 * DatoCalcolo1) * 0.5

        ' Anchors of column one, from the bottom up: A at Yp - 100, B at Yp - 65, C at Yp - 50, D
        ' at Yp - 15, all starting 10 units left of cp2_cx(3,0).
        Dim CasellaA1 As G2dPunto = New G2dPunto(cp2_cx(3, 0) - 10, Yp - Yu)
        Dim CasellaB1 As G2dPunto = CasellaA1.Traslato(0, DatoCalcolo2)
        Dim CasellaC1 As G2dPunto = CasellaB1.Traslato(0, DatoCalcolo1)
        Dim CasellaD1 As G2dPunto = CasellaC1.Traslato(0, DatoCalcolo2)

        ' Column two repeats the same four heights, shifted right by InterasseCol.
        Dim CasellaA2 As G2dPunto = CasellaA1.Traslato(InterasseCol, 0)
        Dim CasellaB2 As G2dPunto = CasellaA2.Traslato(0, DatoCalcolo2)
        Dim CasellaC2 As G2dPunto = CasellaB2.Traslato(0, DatoCalcolo1)
        Dim CasellaD2 As G2dPunto = CasellaC2.Traslato(0, DatoCalcolo2)

#Region "Stile"
        ' The style returned by Dis.Stili replaces the locally created instance, so the settings
        ' below apply to the style registered in the drawing. stile_txt has a black border and a
        ' WhiteSmoke background and is used for failed results and for "not needed" messages.
        stile_txt = Dis.Stili.AggiungiStileTesto(0.5, "Arial", True)
        stile_txt.UsaSfondo = True
        stile_txt.UsaBordo = True
        stile_txt.TrattoBordo.Spessore = 0.01
        stile_txt.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
        stile_txt.RiempimentoBordo.Colore = Color.Black
        stile_txt.RiempimentoSfondo.Colore = Color.WhiteSmoke

        stile_ris = Dis.Stili.AggiungiStileTesto(1, "Arial", True)
        stile_ris.UsaSfondo = True
        stile_ris.UsaBordo = True
        stile_ris.TrattoBordo.Spessore = 0.01
        stile_ris.RiempimentoBordo.Colore = Color.Green
        ' tmp_dis_grad switches between a flat half-alpha light-green fill and a horizontal (angle
        ' 0) ramp from light green to white.
        If tmp_dis_grad = False Then
            stile_ris.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
            stile_ris.RiempimentoSfondo.Colore = MideVan.Col.MoltiplicaAlpha(Color.LightGreen, 0.5)
        Else
            stile_ris.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.RampaLineare
            stile_ris.RiempimentoSfondo.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(Color.LightGreen, 1)
            stile_ris.RiempimentoSfondo.GradLinColore1 = Color.White
            stile_ris.RiempimentoSfondo.GradLinAngolo = 0
        End If

        ' stile_txt2 has a green border and is used for every heading and for passed results; with
        ' gradients enabled its background fades vertically (angle 90) from dark green to white.
        stile_txt2 = Dis.Stili.AggiungiStileTesto(1, "Arial", True)
        stile_txt2.UsaSfondo = True
        stile_txt2.UsaBordo = True
        stile_txt2.TrattoBordo.Spessore = 0.01
        stile_txt2.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
        stile_txt2.RiempimentoBordo.Colore = Color.Green
        If tmp_dis_grad = False Then
            stile_txt2.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
            stile_txt2.RiempimentoSfondo.Colore = MideVan.Col.MoltiplicaAlpha(Color.LightGreen, 1)
        Else
            stile_txt2.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.RampaLineare
            stile_txt2.RiempimentoSfondo.GradLinColore0 = Color.DarkGreen
            stile_txt2.RiempimentoSfondo.GradLinColore1 = Color.White
            stile_txt2.RiempimentoSfondo.GradLinAngolo = 90
        End If

        Dim stile_tit As CadStileTesto = New CadStileTesto
        ' A larger text size (1.2) used only for the rotated panel title.
        stile_tit = Dis.Stili.AggiungiStileTesto(1.2, "Arial", True)
        stile_tit.UsaSfondo = True
        stile_tit.UsaBordo = True
        stile_tit.TrattoBordo.Spessore = 0.01
        stile_tit.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
        stile_tit.RiempimentoBordo.Colore = Color.Black
        stile_tit.RiempimentoSfondo.Colore = Color.WhiteSmoke
#End Region

        ' rvg gathers the outcome of every check that is evaluated and decides the colour of the
        ' status disc at the end; the sliding and overturning outcomes enter it only when VINC1_Si
        ' is False.
        rvg = RisultatoVerificaMuro.Nessuno

#Region "Capacità portante"

        ' The bearing capacity heading goes in a 15-high box at B2; its results are written into
        ' the 35-high box at B1.
        Dis.AggiungiCasellaTestoMultiplo(CasellaB2, LarghezzaCasella, DatoCalcolo1, lin_txt_("Capacità Portante", "Bearing Capacity", lingua_codice), 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)

        Dim rvg_gp As RisultatoVerificaMuro = RisultatoVerificaMuro.Nessuno
        Dim rvg_gnp As RisultatoVerificaMuro = RisultatoVerificaMuro.Nessuno
        Dim rris_gp As String = String.Empty
        Dim rris_gnp As String = String.Empty
        Dim risgen As String = String.Empty

        ' Drained outcome. Its text is built only for Superata or NonSuperata; any other outcome
        ' leaves rris_gp empty.
        rvg_gp = RisultatiPerCaso(TipoVerificaMuro.GeoCapacitaPortanteDrenata, ccas)
        rvg = CombinaTipoRisultati(rvg, rvg_gp)
        rris_gp = String.Empty
        Select Case rvg_gp
            Case = RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                ' ESG1_pali_si chooses the report format: total vertical design load against
                ' ultimate resistance in daN from the fpp arrays, or design pressure against limit
                ' pressure in daN/cm2. The drained and undrained force reports show the same NTot
                ' design load.
                If ESG1_pali_si = True Then
                    Select Case lc
                        Case "en"
                            ' Math.Round without a digit count rounds to a whole number using
                            ' round-half-to-even (2.5 gives 2), while the safety factor keeps 2
                            ' decimals. ToString uses the current culture, so the decimal
                            ' separator may be a comma.
                            rris_gp = " ----- Drained -----  :" & vbNewLine & " design vertical load = " & Math.Round(RIS_Cp_fpp_NTot(ccas)).ToString & " daN" & vbNewLine & " ult. bear. resistance = " & Math.Round(RIS_Cp_fpp_NlimD(ccas)).ToString & " daN" & vbNewLine & "	           --> sf = " & Math.Round(RIS_Cp_fpp_Fs_d(ccas), 2).ToString & " <--"
                        Case Else
                            rris_gp = " ----- Drenata -----  :" & vbNewLine & " N di progetto = " & Math.Round(RIS_Cp_fpp_NTot(ccas)).ToString & " daN" & vbNewLine & " N limite = " & Math.Round(RIS_Cp_fpp_NlimD(ccas)).ToString & " daN" & vbNewLine & "	           --> fs = " & Math.Round(RIS_Cp_fpp_Fs_d(ccas), 2).ToString & " <--"
                    End Select
                Else
                    Select Case lc
                        Case "en"
                            rris_gp = " ----- Drained -----  :" & vbNewLine & " design bear. pressure = " & Math.Round(RIS_Cp_QappD(ccas), 2).ToString & " daN/cm2" & vbNewLine & " ult. limit pressure = " & Math.Round(RIS_Cp_QlimD(ccas), 2).ToString & " daN/cm2" & vbNewLine & "	           --> sf = " & Math.Round(RIS_Cp_Fs_d(ccas), 2).ToString & " <--"
                        Case Else
                            rris_gp = " ----- Drenata -----  :" & vbNewLine & " q di progetto = " & Math.Round(RIS_Cp_QappD(ccas), 2).ToString & " daN/cm2" & vbNewLine & " q limite = " & Math.Round(RIS_Cp_QlimD(ccas), 2).ToString & " daN/cm2" & vbNewLine & "	           --> fs = " & Math.Round(RIS_Cp_Fs_d(ccas), 2).ToString & " <--"
                    End Select
                End If
        End Select

        ' Undrained outcome, built the same way from the ND arrays.
        rvg_gnp = RisultatiPerCaso(TipoVerificaMuro.GeoCapacitaPortanteNonDrenata, ccas)
        rvg = CombinaTipoRisultati(rvg, rvg_gnp)
        rris_gnp = String.Empty
        Select Case rvg_gnp
            Case = RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                If ESG1_pali_si = True Then
                    Select Case lc
                        Case "en"
                            rris_gnp = " ----- Undrained -----  :" & vbNewLine & " design vertical load = " & Math.Round(RIS_Cp_fpp_NTot(ccas)).ToString & " daN" & vbNewLine & " ult. bear. resistance = " & Math.Round(RIS_Cp_fpp_NlimND(ccas)).ToString & " daN" & vbNewLine & "	           --> sf = " & Math.Round(RIS_Cp_fpp_Fs_nd(ccas), 2).ToString & " <--"
                        Case Else
                            rris_gnp = " ----- Non Drenata -----  :" & vbNewLine & " N di progetto = " & Math.Round(RIS_Cp_fpp_NTot(ccas)).ToString & " daN" & vbNewLine & " N limite = " & Math.Round(RIS_Cp_fpp_NlimND(ccas)).ToString & " daN" & vbNewLine & "	           --> fs = " & Math.Round(RIS_Cp_fpp_Fs_nd(ccas), 2).ToString & " <--"
                    End Select
                Else
                    Select Case lc
                        Case "en"
                            rris_gnp = " ----- Undrained -----  :" & vbNewLine & " design bear. pressure = " & Math.Round(RIS_Cp_QappND(ccas), 2).ToString & " daN/cm2" & vbNewLine & " ult. limit pressure = " & Math.Round(RIS_Cp_QlimND(ccas), 2).ToString & " daN/cm2" & vbNewLine & "	           --> sf = " & Math.Round(RIS_Cp_Fs_nd(ccas), 2).ToString & " <--"
                        Case Else
                            rris_gnp = " ----- Non Drenata -----  :" & vbNewLine & " q di progetto = " & Math.Round(RIS_Cp_QappND(ccas), 2).ToString & " daN/cm2" & vbNewLine & " q limite = " & Math.Round(RIS_Cp_QlimND(ccas), 2).ToString & " daN/cm2" & vbNewLine & "	           --> fs = " & Math.Round(RIS_Cp_Fs_nd(ccas), 2).ToString & " <--"
                    End Select
                End If
        End Select

        ' When both texts exist, the drained one comes first and the undrained one follows on a
        ' new line; with only one, it stands alone; with neither, risgen stays empty.
        risgen = String.Empty
        If rris_gp <> String.Empty AndAlso rris_gnp <> String.Empty Then
            risgen = rris_gp & vbNewLine & rris_gnp
        ElseIf rris_gp <> String.Empty Then
            risgen = rris_gp
        ElseIf rris_gnp <> String.Empty Then
            risgen = rris_gnp
        End If
        ' The style depends only on the two capacity outcomes, not on rvg. Any combined value
        ' other than passed or failed replaces the text with the "not needed" message in lc's
        ' language.
        Select Case (CombinaTipoRisultati(rvg_gp, rvg_gnp))
            Case RisultatoVerificaMuro.Superata
                Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, risgen, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)
            Case RisultatoVerificaMuro.NonSuperata
                Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, risgen, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
            Case Else
                Select Case lc
                    Case "en" : risgen = "Verification not needed"
                    Case Else : risgen = "Verifica non prevista"
                End Select
                Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, risgen, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
        End Select

#End Region

#Region "Verifiche assiali"

        ' The axial loads heading sits at D1, directly above the 35-high result box anchored at
        ' C1.
        Dis.AggiungiCasellaTestoMultiplo(CasellaD1, LarghezzaCasella, DatoCalcolo1, lin_txt_("Carico assiale", "Axial loads", lingua_codice), 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)

        Dim rvg_pac As RisultatoVerificaMuro = RisultatoVerificaMuro.Nessuno
        Dim rvg_pat As RisultatoVerificaMuro = RisultatoVerificaMuro.Nessuno
        Dim rris_pac As String = String.Empty
        Dim rris_pat As String = String.Empty
        Dim rispal As String = String.Empty
        Dim PalMin As Integer

        'palo Resist_Compressione
        rvg_pac = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaCompressione, ccas)
        ' The compression outcome is folded into the panel total before its text is built.
        rvg = CombinaTipoRisultati(rvg, rvg_pac)
        rris_pac = String.Empty
        Select Case rvg_pac
            Case = RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                ' Finds the pile with the smallest compression safety factor. The strict < keeps
                ' the lowest index on ties, so for Fsc = {2.1, 1.4, 1.4} PalMin becomes 1 and the
                ' text reads "Pile 2". With ESG1_pali_num of 1 or less the loop does not run and
                ' pile 0 is reported.
                PalMin = 0
                For npal As Integer = 1 To ESG1_pali_num - 1
                    If RIS_Cp_pal_Fsc(ccas, npal) < RIS_Cp_pal_Fsc(ccas, PalMin) Then PalMin = npal
                Next npal
                Select Case lc
                    Case "en"
                        ' Math.Abs shows the axial load as a magnitude, so compression and tension
                        ' loads print without sign, rounded to one decimal.
                        rris_pac = " ----- Pile " & (PalMin + 1).ToString & " (Compression) -----  :" & vbNewLine & " axial load = " & Math.Round(Math.Abs(RIS_Cp_pal_N(ccas, PalMin)), 1).ToString & " daN" & vbNewLine & " pile resistance = " & Math.Round(RIS_Cp_pal_Qc(ccas, PalMin), 1).ToString & " daN" & vbNewLine & "	           --> sf = " & Math.Round(RIS_Cp_pal_Fsc(ccas, PalMin), 2).ToString & " <--"
                    Case Else
                        rris_pac = " ----- Palo " & (PalMin + 1).ToString & " (Compressione) -----  :" & vbNewLine & " carico assiale totale = " & Math.Round(Math.Abs(RIS_Cp_pal_N(ccas, PalMin)), 1).ToString & " daN" & vbNewLine & " resistenza assiale totale = " & Math.Round(RIS_Cp_pal_Qc(ccas, PalMin), 1).ToString & " daN" & vbNewLine & "	           --> fs = " & Math.Round(RIS_Cp_pal_Fsc(ccas, PalMin), 2).ToString & " <--"
                End Select
        End Select

        'palo Resist_Trazione
        rvg_pat = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaTrazione, ccas)
        rvg = CombinaTipoRisultati(rvg, rvg_pat)
        rris_pat = String.Empty
        Select Case rvg_pat
            Case = RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                ' The tension search is independent of the compression search, so the two texts
                ' can name different piles.
                PalMin = 0
                For npal As Integer = 1 To ESG1_pali_num - 1
                    If RIS_Cp_pal_Fst(ccas, npal) < RIS_Cp_pal_Fst(ccas, PalMin) Then PalMin = npal
                Next npal
                Select Case lc
                    Case "en"
                        rris_pat = " ----- Pile " & (PalMin + 1).ToString & " (Tension) -----  :" & vbNewLine & " axial load = " & Math.Round(Math.Abs(RIS_Cp_pal_N(ccas, PalMin)), 1).ToString & " daN" & vbNewLine & " pile resistance = " & Math.Round(RIS_Cp_pal_Qt(ccas, PalMin), 1).ToString & " daN" & vbNewLine & "	           --> sf = " & Math.Round(RIS_Cp_pal_Fst(ccas, PalMin), 2).ToString & " <--"
                    Case Else
                        rris_pat = " ----- Palo " & (PalMin + 1).ToString & " (Trazione) -----  :" & vbNewLine & " carico assiale totale = " & Math.Round(Math.Abs(RIS_Cp_pal_N(ccas, PalMin)), 1).ToString & " daN" & vbNewLine & " resistenza assiale totale = " & Math.Round(RIS_Cp_pal_Qt(ccas, PalMin), 1).ToString & " daN" & vbNewLine & "	           --> fs = " & Math.Round(RIS_Cp_pal_Fst(ccas, PalMin), 2).ToString & " <--"
                End Select
        End Select

        rispal = String.Empty
        ' The texts are joined with the same rule as the bearing capacity section: compression
        ' first, then tension.
        If rris_pac <> String.Empty AndAlso rris_pat <> String.Empty Then
            rispal = rris_pac & vbNewLine & rris_pat
        ElseIf rris_pac <> String.Empty Then
            rispal = rris_pac
        ElseIf rris_pat <> String.Empty Then
            rispal = rris_pat
        End If
        ' The style comes from the two pile axial outcomes alone.
        Select Case (CombinaTipoRisultati(rvg_pac, rvg_pat))
            Case RisultatoVerificaMuro.Superata
                Dis.AggiungiCasellaTestoMultiplo(CasellaC1, LarghezzaCasella, DatoCalcolo2, rispal, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)
            Case RisultatoVerificaMuro.NonSuperata
                Dis.AggiungiCasellaTestoMultiplo(CasellaC1, LarghezzaCasella, DatoCalcolo2, rispal, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
            Case Else
                Select Case lc
                    Case "en" : rispal = "Verification not needed"
                    Case Else : rispal = "Verifica non prevista"
                End Select
                Dis.AggiungiCasellaTestoMultiplo(CasellaC1, LarghezzaCasella, DatoCalcolo2, rispal, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
        End Select

#End Region

#Region "Scorrimento"
        ' When VINC1_Si is True the whole sliding section is skipped: no heading at D2, no result
        ' box, and no sliding outcome enters rvg.
        If VINC1_Si = False Then
            Dis.AggiungiCasellaTestoMultiplo(CasellaD2, LarghezzaCasella, DatoCalcolo1, lin_txt_("Scorrimento", "Sliding", lingua_codice), 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)

            Dim rvg_sv_sl As RisultatoVerificaMuro = RisultatoVerificaMuro.Nessuno
            Dim rvg_nsv_sl As RisultatoVerificaMuro = RisultatoVerificaMuro.Nessuno
            Dim rris_vg_sl As String = String.Empty
            Dim rris_nvg_sl As String = String.Empty
            Dim risgen_pac As String = String.Empty

            ' Drained sliding outcome.
            rvg_sv_sl = RisultatiPerCaso(TipoVerificaMuro.GeoScorrimentoDrenato, ccas)
            ' If both the applied and the resisting horizontal force are exactly 0.0, the outcome
            ' is forced to Nessuno before it is combined. This check then adds no factor text and
            ' enters rvg as Nessuno.
            If RIS_Sc_VappD(ccas) = 0.0 AndAlso RIS_Sc_VlimD(ccas) = 0.0 Then rvg_sv_sl = RisultatoVerificaMuro.Nessuno
            rvg = CombinaTipoRisultati(rvg, rvg_sv_sl)
            rris_vg_sl = String.Empty
            Select Case rvg_sv_sl
                Case = RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                    Select Case lc
                        Case "en"
                            rris_vg_sl = " ----- Drained -----  :" & vbNewLine & " design hor. load = " & Math.Round(RIS_Sc_VappD(ccas), 2).ToString & " daN" & vbNewLine & " sliding res. = " & Math.Round(RIS_Sc_VlimD(ccas), 2).ToString & " daN" & vbNewLine & "	           --> sf = " & Math.Round(RIS_Sc_Fs_d(ccas), 2).ToString & " <--"
                        Case Else
                            rris_vg_sl = " ----- Drenata -----  :" & vbNewLine & " v di progetto = " & Math.Round(RIS_Sc_VappD(ccas), 2).ToString & " daN" & vbNewLine & " v limite = " & Math.Round(RIS_Sc_VlimD(ccas), 2).ToString & " daN" & vbNewLine & "	           --> fs = " & Math.Round(RIS_Sc_Fs_d(ccas), 2).ToString & " <--"
                    End Select
            End Select

            ' Undrained sliding, with the same zero-force rule as the drained case.
            rvg_nsv_sl = RisultatiPerCaso(TipoVerificaMuro.GeoScorrimentoNonDrenato, ccas)
            If RIS_Sc_VappND(ccas) = 0.0 AndAlso RIS_Sc_VlimND(ccas) = 0.0 Then rvg_nsv_sl = RisultatoVerificaMuro.Nessuno
            rvg = CombinaTipoRisultati(rvg, rvg_nsv_sl)
            rris_nvg_sl = String.Empty
            Select Case rvg_nsv_sl
                Case = RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                    Select Case lc
                        Case "en"
                            rris_nvg_sl = " ----- Undrained -----  :" & vbNewLine & " design hor. load = " & Math.Round(RIS_Sc_VappND(ccas), 2).ToString & " daN" & vbNewLine & " sliding res. = " & Math.Round(RIS_Sc_VlimND(ccas), 2).ToString & " daN" & vbNewLine & "	           --> sf = " & Math.Round(RIS_Sc_Fs_nd(ccas), 2).ToString & " <--"
                        Case Else
                            rris_nvg_sl = " ----- Non Drenata -----  :" & vbNewLine & " v applicato = " & Math.Round(RIS_Sc_VappND(ccas), 2).ToString & " daN" & vbNewLine & " v limite = " & Math.Round(RIS_Sc_VlimND(ccas), 2).ToString & " daN" & vbNewLine & "	           --> fs = " & Math.Round(RIS_Sc_Fs_nd(ccas), 2).ToString & " <--"
                    End Select
            End Select

            risgen_pac = String.Empty
            If rris_vg_sl <> String.Empty AndAlso rris_nvg_sl <> String.Empty Then
                risgen_pac = rris_vg_sl & vbNewLine & rris_nvg_sl
            ElseIf rris_vg_sl <> String.Empty Then
                risgen_pac = rris_vg_sl
            ElseIf rris_nvg_sl <> String.Empty Then
                risgen_pac = rris_nvg_sl
            End If
            ' The sliding result box is placed at B2 with the 15-unit heading height, unlike the
            ' 35-high result boxes of the other sections.
            Select Case (CombinaTipoRisultati(rvg_sv_sl, rvg_nsv_sl))
                Case RisultatoVerificaMuro.Superata
                    Dis.AggiungiCasellaTestoMultiplo(CasellaB2, LarghezzaCasella, DatoCalcolo1, risgen_pac, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)
                Case RisultatoVerificaMuro.NonSuperata
                    Dis.AggiungiCasellaTestoMultiplo(CasellaB2, LarghezzaCasella, DatoCalcolo1, risgen_pac, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
                Case Else
                    ' This "not needed" text follows lingua_codice rather than lc. When
                    ' FEM_temp_fndbloc is True, a second line states that the footing is fixed
                    ' horizontally.
                    If lingua_codice = "en" Then
                        If FEM_temp_fndbloc = True Then
                            risgen_pac = "Verification not needed," & vbNewLine & "footing horizontally fixed."
                        Else
                            risgen_pac = "Verification not needed"
                        End If
                    Else
                        If FEM_temp_fndbloc = True Then
                            risgen_pac = "Verifica non prevista," & vbNewLine & "fondazione bloccata orizzontalmente."
                        Else
                            risgen_pac = "Verifica non prevista"
                        End If
                    End If
                    Dis.AggiungiCasellaTestoMultiplo(CasellaB2, LarghezzaCasella, DatoCalcolo1, risgen_pac, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
            End Select
        End If
#End Region

#Region "Carichi trasversali pali"

        ' The transverse loads heading goes in a 15-high box at C2.
        Dis.AggiungiCasellaTestoMultiplo(CasellaC2, LarghezzaCasella, DatoCalcolo1, lin_txt_("Carico trasversale", "Transverse loads", lingua_codice), 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)

        Dim rvg_plt As RisultatoVerificaMuro = RisultatoVerificaMuro.Nessuno
        Dim rris_plt As String = String.Empty
        Dim ris_plt As String = String.Empty
        Dim PalMinTrv As Integer
        Dim Qc As Double
        Dim T As Double
        Dim fs As Double

        ' The critical pile for transverse load is chosen before the outcome is known, so the Fstr
        ' values are read even when the check is not needed. The tie rule is the same as for the
        ' axial searches: the lowest index with the smallest factor wins.
        PalMinTrv = 0
        For npal As Integer = 1 To ESG1_pali_num - 1
            If RIS_Cp_pal_Fstr(ccas, npal) < RIS_Cp_pal_Fstr(ccas, PalMinTrv) Then PalMinTrv = npal
        Next npal

        'palo 
        rvg_plt = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaLaterale, ccas)
        ' The transverse (lateral resistance) outcome enters the panel total.
        rvg = CombinaTipoRisultati(rvg, rvg_plt)
        ris_plt = String.Empty
        Select Case rvg_plt
            Case = RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                ' T is the transverse load on that pile, Qc its lateral resistance (from the Tr
                ' array) and fs their safety factor.
                T = RIS_Cp_pal_T(ccas, PalMinTrv)
                Qc = RIS_Cp_pal_Tr(ccas, PalMinTrv)
                fs = RIS_Cp_pal_Fstr(ccas, PalMinTrv)
                Select Case lc
                    Case "en"
                        ris_plt = " ----- Pile " & (PalMinTrv + 1).ToString & " -----  :" & vbNewLine & " transverse load = " & Math.Round(T, 1).ToString & " daN" & vbNewLine & " pile resistance = " & Math.Round(Qc, 1).ToString & " daN" & vbNewLine & "	           --> sf = " & Math.Round(fs, 2).ToString & " <--"
                    Case Else
                        ris_plt = " ----- Palo " & (PalMinTrv + 1).ToString & " -----  :" & vbNewLine & " carico trasversale = " & Math.Round(T, 1).ToString & " daN" & vbNewLine & " resistenza laterale = " & Math.Round(Qc, 1).ToString & " daN" & vbNewLine & "	           --> fs = " & Math.Round(fs, 2).ToString & " <--"
                End Select

                ' Only here is the result box fitted with Scalacasella instead of Ridocasella. Its
                ' style depends on rvg_plt alone: green for passed, neutral for failed.
                If rvg_plt = RisultatoVerificaMuro.Superata Then
                    Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, ris_plt, 0, Cad.MCAdattamento.Scalacasella, MarginiRett.Uguali(2), 1, stile_txt2)
                Else
                    Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, ris_plt, 0, Cad.MCAdattamento.Scalacasella, MarginiRett.Uguali(2), 1, stile_txt)
                End If
            ' Any outcome other than passed or failed gives the "not needed" text in the neutral
            ' style at B1.
            Case Else
                Select Case lc
                    Case "en" : ris_plt = "Verification not needed"
                    Case Else : ris_plt = "Verifica non prevista"
                End Select
                Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, ris_plt, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
        End Select

#End Region

#Region "Ribaltamento"

        ' The overturning heading at A1 is drawn even when VINC1_Si is True; only its result
        ' depends on that flag.
        Dis.AggiungiCasellaTestoMultiplo(CasellaA1, LarghezzaCasella, DatoCalcolo1, lin_txt_("Equilibrio", "Overturning", lingua_codice), 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)
        ' The outcome is requested only when VINC1_Si is False; otherwise a fixed "not needed"
        ' text is drawn at A2 and rvg is left unchanged.
        If VINC1_Si = False Then
            Dim rvg_rib As RisultatoVerificaMuro = RisultatoVerificaMuro.Nessuno
            rvg_rib = RisultatiPerCaso(TipoVerificaMuro.GeoRibaltamento, ccas)
            rvg = CombinaTipoRisultati(rvg, rvg_rib)
            Select Case rvg_rib
                Case RisultatoVerificaMuro.Superata
                    Dim ris_g As String = String.Empty
                    Select Case lc
                        ' The factor comes from FsMin_GeoRibaltamento, which is not indexed by
                        ' ccas, so every load case shows the same value.
                        Case "en" : ris_g = " ----- Overturning -----  :" & vbNewLine & "	           --> Stable!" & vbNewLine & "	           --> sf = " & Math.Round(FsMin_GeoRibaltamento, 2).ToString & " <--"
                        Case Else : ris_g = " ----- Ribaltamento -----  :" & vbNewLine & "	           --> Stabile!" & vbNewLine & "	           --> fs = " & Math.Round(FsMin_GeoRibaltamento, 2).ToString & " <--"
                    End Select
                    Dis.AggiungiCasellaTestoMultiplo(CasellaA2, LarghezzaCasella, DatoCalcolo1, ris_g, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)
                Case RisultatoVerificaMuro.NonSuperata
                    Dim ris_g As String = String.Empty
                    Select Case lc
                        Case "en" : ris_g = " ----- Overturning -----  :" & vbNewLine & "	           --> UNSTABLE!" & vbNewLine & "	           --> sf = " & Math.Round(FsMin_GeoRibaltamento, 2).ToString & " <--"
                        Case Else : ris_g = " ----- Ribaltamento -----  :" & vbNewLine & "	           --> INSTABILE!" & vbNewLine & "	           --> fs = " & Math.Round(FsMin_GeoRibaltamento, 2).ToString & " <--"
                    End Select
                    Dis.AggiungiCasellaTestoMultiplo(CasellaA2, LarghezzaCasella, DatoCalcolo1, ris_g, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
                Case Else
                    Dim ris_g As String = String.Empty
                    Select Case lc
                        ' Outcomes other than passed or failed print "not needed" under the same
                        ' overturning heading line.
                        Case "en" : ris_g = " ----- Overturning -----  :" & vbNewLine & "	 Verification not needed. "
                        Case Else : ris_g = " ----- Ribaltamento -----  :" & vbNewLine & "	 Verifica non prevista. "
                    End Select
                    Dis.AggiungiCasellaTestoMultiplo(CasellaA2, LarghezzaCasella, DatoCalcolo1, ris_g, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
            End Select
        Else
            ' Same text as the unevaluated outcome above, reached when VINC1_Si is True.
            Dim ris_g As String = String.Empty
            Select Case lc
                Case "en" : ris_g = " ----- Overturning -----  :" & vbNewLine & "	 Verification not needed. "
                Case Else : ris_g = " ----- Ribaltamento -----  :" & vbNewLine & "	 Verifica non prevista. "
            End Select
            Dis.AggiungiCasellaTestoMultiplo(CasellaA2, LarghezzaCasella, DatoCalcolo1, ris_g, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
        End If

#End Region

#Region "Stabilita"

        ' The stability heading uses the B2 anchor with heading height, and its result goes in the
        ' 35-high box at B1.
        Dis.AggiungiCasellaTestoMultiplo(CasellaB2, LarghezzaCasella, DatoCalcolo1, lin_txt_("Stabilità", "Stability", lingua_codice), 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)

        Dim rvg_stab As RisultatoVerificaMuro = RisultatoVerificaMuro.Nessuno
        ' The global stability outcome is folded into the panel total.
        rvg_stab = RisultatiPerCaso(TipoVerificaMuro.GeoStabilitaGlobale, ccas)
        rvg = CombinaTipoRisultati(rvg, rvg_stab)
        Select Case rvg_stab
            Case RisultatoVerificaMuro.Superata
                Dim ris_g As String = String.Empty
                ' The stability texts follow lingua_codice, not lc. The factor shown is
                ' FsMin_GeoStabilita, which is not indexed by ccas.
                If lingua_codice = "en" Then
                    ris_g = " ----- Global stability -----  :" & vbNewLine & "	 --> sf = " & Math.Round(FsMin_GeoStabilita, 2).ToString & " <--"
                Else
                    ris_g = " ----- Stabilità Globale -----  :" & vbNewLine & "	 --> fs = " & Math.Round(FsMin_GeoStabilita, 2).ToString & " <--"
                End If
                Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, ris_g, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt2)
            Case RisultatoVerificaMuro.NonSuperata
                ' For a failed outcome, a negative RIS_Sp_Ic for this case prints "not possible"
                ' instead of a safety factor. Both branches use the neutral style.
                If RIS_Sp_Ic(ccas) < 0 Then
                    Dim ris_g As String = String.Empty
                    If lingua_codice = "en" Then
                        ris_g = " ----- Global stability -----  :" & vbNewLine & "Verification not possible"
                    Else
                        ris_g = " ----- Stabilità Globale -----  :" & vbNewLine & "Verifica non eseguibile"
                    End If
                    Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, ris_g, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
                Else
                    Dim ris_g As String = String.Empty
                    If lingua_codice = "en" Then
                        ris_g = " ----- Global stability -----  :" & vbNewLine & "	 --> sf = " & Math.Round(FsMin_GeoStabilita, 2).ToString & " <--"
                    Else
                        ris_g = " ----- Stabilità Globale -----  :" & vbNewLine & "	 --> fs = " & Math.Round(FsMin_GeoStabilita, 2).ToString & " <--"
                    End If
                    Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, ris_g, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
                End If
            Case Else
                ' ris_plt is reused here only as a scratch string for the "not needed" stability
                ' text.
                ris_plt = String.Empty
                If lingua_codice = "en" Then
                    ris_plt = " ----- Global stability -----  :" & vbNewLine & "	Verification not needed"
                Else
                    ris_plt = " ----- Stabilità Globale -----  :" & vbNewLine & "	Verifica non prevista"
                End If
                Dis.AggiungiCasellaTestoMultiplo(CasellaB1, LarghezzaCasella, DatoCalcolo2, ris_plt, 0, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_txt)
        End Select

#End Region

#Region "Indicatore generale"
        'Disegno stato verifiche
        Dis.AggiungiCasellaTestoMultiplo(CasellaA1, CasellaD2.y - CasellaA1.y + DatoCalcolo1, 30, lin_txt_("Verifiche" & vbNewLine & "geotecniche", "Geotechnical" & vbNewLine & "design", lingua_codice), Math.PI / 2, Cad.MCAdattamento.Ridocasella, MarginiRett.Uguali(2), 1, stile_tit)
        ' The rotated title placed just before this at A1 runs along the whole grid: its width is
        ' (Yp - 15) - (Yp - 100) + 15 = 100 = Yu, it is 30 deep, and it is turned by π/2. The disc
        ' colour reflects rvg: light green for Superata, red for NonSuperata, light grey for any
        ' other value.
        Select Case rvg
            Case RisultatoVerificaMuro.Superata
                ' A black circle of radius 8 is added first and a coloured circle of radius 7 on
                ' the same centre afterwards, leaving a one-unit black outline. The centre is 15
                ' left of and 10 above the A1 anchor.
                Dis.AggiungiCerchio(CasellaA1.Traslato(-15, 10), 8, "", Color.Black, 0, 0)
                Dis.AggiungiCerchio(CasellaA1.Traslato(-15, 10), 7, "", Color.LightGreen, 0, 0)
            Case RisultatoVerificaMuro.NonSuperata
                Dis.AggiungiCerchio(CasellaA1.Traslato(-15, 10), 8, "", Color.Black, 0, 0)
                Dis.AggiungiCerchio(CasellaA1.Traslato(-15, 10), 7, "", Color.Red, 0, 0)
            Case Else
                Dis.AggiungiCerchio(CasellaA1.Traslato(-15, 10), 8, "", Color.Black, 0, 0)
                Dis.AggiungiCerchio(CasellaA1.Traslato(-15, 10), 7, "", Color.LightGray, 0, 0)
        End Select
#End Region


    End Sub

#End Region


End Module
End Namespace

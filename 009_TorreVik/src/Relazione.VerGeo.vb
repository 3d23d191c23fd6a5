' Builds the "Geotechnical Design" chapter of the report `rl`, turning per-load-case results that
' were computed earlier into formatted tables, with every label given as an Italian/English pair
' together with `lc`. A first block fills either a four-column summary (bearing capacity, sliding
' or pile lateral resistance, overturning, overall stability) or a per-pile capacity table,
' depending on the pile flag and the global parameter `ParIndiceStringa(3)`. Two further tables
' follow: an overturning moment breakdown and an overall-stability listing with slope-stability
' images. Each table is added to `rl` only when it holds at least one case row. Every verdict
' comes from `RisultatiPerCaso`, which also writes the safety factor into the variable passed
' after the pile index. That factor must therefore be read right after the call it belongs to.
Imports MideVan.Geo
Imports MideVan

Namespace TorreVik
Partial Module Relazione

    '''<summary>
    '''Capitolo Verifiche Geotecniche
    '''</summary>
    Friend Sub Cap_VerGeo(ByVal rl As MideVan.RelRelazione, ByVal lc As String)

        Dim um As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim opzd As New OpzioniDisegno

        Dim pr As RelEParagrafo
        Dim tb As RelETabella
        Dim cl As RelTabCella
        Dim tt As RelETitolo
        Dim rg As RelTabRiga
        Dim st1 As RelStileTes
        Dim st2 As RelStileTes
        Dim st3 As RelStileTes
        Dim st3c As RelStileTes

        ' Shared text styles for the whole chapter: `st_g` uses 8-point characters for table
        ' captions, `st2` and `st3c` are italic, `st3` is bold for column headers, and
        ' `st_ver_bg`/`st_ver_br` colour the verdicts green for passed and red for failed.
        Dim st_g As New RelStileTes
        st_g.CarAltezza = 8
        st1 = New RelStileTes
        st2 = New RelStileTes
        st2.Corsivo = True
        st3 = New RelStileTes
        st3.Grassetto = True
        st3c = New RelStileTes
        st3c.Corsivo = True
        Dim st_ver_ok As New RelStileTes
        st_ver_ok.CarColore = Color.Green
        Dim st_ver_ng As New RelStileTes
        st_ver_ng.CarColore = Color.Red
        Dim st_ver_bg As New RelStileTes
        st_ver_bg.CarColore = Color.Green
        Dim st_ver_br As New RelStileTes
        st_ver_br.CarColore = Color.Red

        '---------------------------
        '2 Capitolo
        tt = New RelETitolo(lin_txt_("- Verifiche Geotecniche", "- Geotechnical Design", lc), 2, rl)
        ' Opens the chapter with a level-2 title, then adds a paragraph holding a single space as
        ' vertical spacing before the first table.
        pr = New MideVan.RelEParagrafo(rl)
        pr.Inserisci(" ")

        '***************************
        If Not ESG1_pali_si OrElse (ESG1_pali_si AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1) Then
            ' This branch runs when there are no piles, or when there are piles and
            ' `ParIndiceStringa(3)` of the first global parameter set equals 1. Piles combined
            ' with any other value of that index take the `Else` branch, which builds the per-pile
            ' table instead. The same pile test is repeated inside this branch to choose between
            ' force-based and pressure-based output.
            pr = New MideVan.RelEParagrafo(rl)
            pr.Inserisci(" ")
            ' `_VerFs` and `_VerSl` are passed to the five-argument `RisultatiPerCaso`, and
            ' `_VerFs` is read straight after each call. The safety factor printed in each cell is
            ' therefore the one from the call just above it, and is overwritten by the next call.
            Dim ris_ver As RisultatoVerificaMuro
            Dim _VerFs As Double
            Dim _VerSl As Double
            '****************************************************************************
            'creare tabella in cui indicare le verifiche per ogni singolo caso di carico
            tb = New MideVan.RelETabella(rl)

            ' The header spans two rows. Cells in the first row drop their bottom border and cells
            ' in the second row drop their top border, so each pair reads as one grey cell, for
            ' example "bearing" over "capacity".
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("caso", "load", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("capacità", "bearing", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("scorrimento", "sliding", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("equilibrio", "loss of equilibrium", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            '---
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("di carico", "case", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("portante", "capacity", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci("", st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci("", st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            ' Loops over every load case. A case is skipped, and gets no row, when the
            ' two-argument `RisultatiPerCaso` is false for all six geotechnical verification kinds
            ' tested below.
            For i As Integer = 0 To CAS1_num - 1
                If Not RisultatiPerCaso(TipoVerificaMuro.GeoCapacitaPortanteDrenata, i) AndAlso _
                   Not RisultatiPerCaso(TipoVerificaMuro.GeoCapacitaPortanteNonDrenata, i) AndAlso _
                   Not RisultatiPerCaso(TipoVerificaMuro.GeoScorrimentoDrenato, i) AndAlso _
                   Not RisultatiPerCaso(TipoVerificaMuro.GeoScorrimentoNonDrenato, i) AndAlso _
                   Not RisultatiPerCaso(TipoVerificaMuro.GeoRibaltamento, i) AndAlso _
                   Not RisultatiPerCaso(TipoVerificaMuro.GeoStabilitaGlobale, i) Then Continue For
                ' The first cell shows the 1-based case number with the case name, then the case
                ' type in parentheses on its own line. For example, `i = 0` with the name "SLU1"
                ' gives "1 - SLU1".
                rg = New RelTabRiga(tb)
                cl = New RelTabCella(rg)
                cl.StileCrea()
                cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cl.Inserisci((i + 1).ToString & " - " & CAS1_nome(i), st1)
                cl.ACapo()
                cl.Inserisci("(" & CAS1_tipo(i).ToString & ")", st1)
                cl.ACapo()

                ' The bearing-capacity cell holds a drained block and an undrained block. Each
                ' block appears only if its applied or limit value is non-zero, so a case with
                ' both values at zero leaves that block out entirely.
                cl = New RelTabCella(rg)
                cl.StileCrea()
                cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra

                '*******
                'verifiche geotecniche fondazione
                '*******
                'drenata
                If RIS_Cp_QappD(i) <> 0 OrElse RIS_Cp_QlimD(i) <> 0 Then
                    cl.Inserisci(lin_txt_("- Drenata - ", "- Drained - ", lc), st2)
                    ' Only `Superata` and `NonSuperata` print figures and a coloured verdict. Any
                    ' other result prints the "not needed" note instead.
                    ris_ver = RisultatiPerCaso(TipoVerificaMuro.GeoCapacitaPortanteDrenata, i, -1, _VerFs, _VerSl)
                    Select Case ris_ver
                        Case RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                            ' With piles and the index set to 1, the check is expressed as total
                            ' vertical force against drained limit force in daN, rounded to 1
                            ' decimal. Otherwise it is expressed as contact pressure against limit
                            ' pressure in daN/cm2, rounded to 2 decimals.
                            If ESG1_pali_si AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1 Then
                                'verifica in Nrid
                                'Nz
                                cl.ACapo()
                                cl.Inserisci(lin_txt_("N di progetto = ", " design vertical load = ", lc) & Math.Round(RIS_Cp_fpp_NTot(i), 1).ToString & " daN", st1)
                                cl.ACapo()
                                cl.Inserisci(lin_txt_("N limite = ", " ult. bear. resistance = ", lc) & Math.Round(RIS_Cp_fpp_NlimD(i), 1).ToString & " daN", st1)
                                cl.ACapo()
                                ' The safety factor is rounded to 2 decimals; for example, 1.8763
                                ' is shown as "1.88".
                                cl.Inserisci(lin_txt_("--> fs = ", "--> sf = ", lc) & Math.Round(_VerFs, 2).ToString, st1)
                                cl.ACapo()
                                If ris_ver = RisultatoVerificaMuro.Superata Then
                                    cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                                Else
                                    cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                                End If
                            Else
                                cl.ACapo()
                                ' Pressures are rounded to 2 decimals, so an applied pressure of
                                ' 1.2345 daN/cm2 appears as "1.23".
                                cl.Inserisci(lin_txt_("q di progetto = ", "contact pressure (design pressure) = ", lc) & Math.Round(RIS_Cp_QappD(i), 2).ToString & " daN/cm2", st1)
                                cl.ACapo()
                                cl.Inserisci(lin_txt_("q limite = ", " ult. limit pressure (bearing pressure) = ", lc) & Math.Round(RIS_Cp_QlimD(i), 2).ToString & " daN/cm2", st1)
                                cl.ACapo()
                                cl.Inserisci(lin_txt_("--> fs = ", "--> sf = ", lc) & Math.Round(_VerFs, 2).ToString, st1)
                                cl.ACapo()
                                If ris_ver = RisultatoVerificaMuro.Superata Then
                                    cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                                Else
                                    cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                                End If
                            End If
                        Case Else
                            cl.ACapo()
                            cl.Inserisci(lin_txt_("verifica non prevista", "verification not needed", lc), st1)
                    End Select
                End If
                ' These two line breaks are always inserted, even when the drained block was
                ' skipped, so the undrained block starts lower in the cell.
                cl.ACapo()
                cl.ACapo()
                'non drenata
                If RIS_Cp_QappND(i) <> 0 OrElse RIS_Cp_QlimND(i) <> 0 Then
                    cl.Inserisci(lin_txt_("- Non Drenata - ", "- Undrained - ", lc), st2)
                    ' The undrained check reuses `ris_ver` and `_VerFs`, replacing the drained
                    ' values now that the drained block has already been written.
                    ris_ver = RisultatiPerCaso(TipoVerificaMuro.GeoCapacitaPortanteNonDrenata, i, -1, _VerFs, _VerSl)
                    Select Case ris_ver
                        Case RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                            If ESG1_pali_si AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1 Then
                                'verifica in Nrid
                                'Nz
                                cl.ACapo()
                                cl.Inserisci(lin_txt_("N di progetto = ", " design vertical load = ", lc) & Math.Round(RIS_Cp_fpp_NTot(i), 1).ToString & " daN", st1)
                                cl.ACapo()
                                ' In the pile form, the undrained limit force is taken from the
                                ' `NlimND` array, while the design force `NTot` is the same one
                                ' shown in the drained block.
                                cl.Inserisci(lin_txt_("N limite = ", " ult. bear. resistance = ", lc) & Math.Round(RIS_Cp_fpp_NlimND(i), 1).ToString & " daN", st1)
                                cl.ACapo()
                                cl.Inserisci(lin_txt_("--> fs = ", "--> sf = ", lc) & Math.Round(_VerFs, 2).ToString, st1)
                                cl.ACapo()
                                If ris_ver = RisultatoVerificaMuro.Superata Then
                                    cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                                Else
                                    cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                                End If
                            Else
                                cl.ACapo()
                                cl.Inserisci(lin_txt_("q di progetto = ", " contact pressure (design pressure) = ", lc) & Math.Round(RIS_Cp_QappND(i), 2).ToString & " daN/cm2", st1)
                                cl.ACapo()
                                cl.Inserisci(lin_txt_("q limite = ", " ult. limit pressure (bearing pressure) = ", lc) & Math.Round(RIS_Cp_QlimND(i), 2).ToString & " daN/cm2", st1)
                                cl.ACapo()
                                cl.Inserisci(lin_txt_("--> fs = ", "--> sf = ", lc) & Math.Round(_VerFs, 2).ToString, st1)
                                cl.ACapo()
                                If ris_ver = RisultatoVerificaMuro.Superata Then
                                    cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                                Else
                                    cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                                End If
                            End If
                        Case Else
                            cl.ACapo()
                            cl.Inserisci(lin_txt_("verifica non prevista", "verification not needed", lc), st1)
                    End Select
                End If

                ' The third column depends on the same pile test: with piles it reports the pile
                ' lateral-resistance check, and without piles it reports drained and undrained
                ' sliding.
                cl = New RelTabCella(rg)
                cl.StileCrea()
                cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                If ESG1_pali_si AndAlso g_dp.ParGlo(0).ParIndiceStringa(3) = 1 Then
                    'verifica in Nrid
                    'Nz
                    ris_ver = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaLaterale, i, -1, _VerFs, _VerSl)
                    Select Case ris_ver
                        Case RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                            'scelta il minimo stabilizzante
                            Dim ind_s As Integer = 0
                            For ip As Integer = 1 To ESG1_pali_num - 1
                                If RIS_Cp_pal_Fstr(i, ip) < RIS_Cp_pal_Fstr(i, ind_s) Then ind_s = ip
                            Next
                            cl.Inserisci(lin_txt_("palo ", " pile ", lc) & (ind_s + 1).ToString, st1)
                            cl.ACapo()
                            ' The transverse load and lateral resistance are taken from the
                            ' selected pile `ind_s`, but the safety factor shown below is the one
                            ' `RisultatiPerCaso` returned for pile index -1.
                            cl.Inserisci(lin_txt_("carico trasversale = ", " transverse load = ", lc) & Math.Round(RIS_Cp_pal_T(i, ind_s), 1).ToString & " daN", st1)
                            cl.ACapo()
                            cl.Inserisci(lin_txt_("resistenza laterale = ", " pile resistance = ", lc) & Math.Round(RIS_Cp_pal_Tr(i, ind_s), 1).ToString & " daN", st1)
                            cl.ACapo()
                            cl.Inserisci(lin_txt_("--> fs = ", "--> sf = ", lc) & Math.Round(_VerFs, 2).ToString, st1)
                            cl.ACapo()
                            If ris_ver = RisultatoVerificaMuro.Superata Then
                                cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                            Else
                                cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                            End If
                        Case Else
                            cl.ACapo()
                            cl.Inserisci(lin_txt_("verifica non prevista", "verification not needed", lc), st1)
                    End Select
                Else
                    'scorrimento
                    'drenata
                    If FEM_temp_fndbloc Then
                        ' When `FEM_temp_fndbloc` is set, no sliding figures are printed at all.
                        ' The cell carries only a note that the foundation is horizontally
                        ' constrained.
                        cl.ACapo()
                        cl.Inserisci(lin_txt_("verifica non eseguita", "verification not needed", lc), st1)
                        cl.ACapo()
                        cl.Inserisci(lin_txt_("fondazione bloccata orizzontalmente.", "foundation horizontally constrained.", lc), st1)
                    Else
                        ' The drained sliding block is shown only when the applied or limit shear
                        ' is non-zero. Forces are rounded to 2 decimals in daN.
                        If RIS_Sc_VappD(i) <> 0 OrElse RIS_Sc_VlimD(i) <> 0 Then
                            cl.Inserisci(lin_txt_("- Drenata - ", "- Drained - ", lc), st2)
                            ris_ver = RisultatiPerCaso(TipoVerificaMuro.GeoScorrimentoDrenato, i, -1, _VerFs, _VerSl)
                            Select Case ris_ver
                                Case RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                                    cl.ACapo()
                                    cl.Inserisci(lin_txt_("v applicato = ", "sliding force = ", lc) & Math.Round(RIS_Sc_VappD(i), 2).ToString & " daN", st1)
                                    cl.ACapo()
                                    cl.Inserisci(lin_txt_("v limite = ", "resistance to sliding = ", lc) & Math.Round(RIS_Sc_VlimD(i), 2).ToString & " daN", st1)
                                    cl.ACapo()
                                    cl.Inserisci(lin_txt_("--> fs = ", "--> sf = ", lc) & Math.Round(_VerFs, 2).ToString, st1)
                                    cl.ACapo()
                                    If ris_ver = RisultatoVerificaMuro.Superata Then
                                        cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                                    Else
                                        cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                                    End If
                                Case Else
                                    cl.ACapo()
                                    cl.Inserisci(lin_txt_("verifica non prevista", "verification not needed", lc), st1)
                            End Select
                        End If
                        'non drenata
                        cl.ACapo()
                        cl.ACapo()
                        ' The undrained sliding block follows the same rule as the drained one and
                        ' also reuses `ris_ver` and `_VerFs`. The line breaks just above are
                        ' always added inside this non-constrained branch.
                        If RIS_Sc_VappND(i) <> 0 OrElse RIS_Sc_VlimND(i) <> 0 Then
                            cl.Inserisci(lin_txt_("- Non Drenata - ", "- Undrained - ", lc), st2)
                            ris_ver = RisultatiPerCaso(TipoVerificaMuro.GeoScorrimentoNonDrenato, i, -1, _VerFs, _VerSl)
                            Select Case ris_ver
                                Case RisultatoVerificaMuro.Superata, RisultatoVerificaMuro.NonSuperata
                                    cl.ACapo()
                                    cl.Inserisci(lin_txt_("v applicato = ", "sliding force = ", lc) & Math.Round(RIS_Sc_VappND(i), 2).ToString & " daN", st1)
                                    cl.ACapo()
                                    cl.Inserisci(lin_txt_("v limite = ", "resistance to sliding = ", lc) & Math.Round(RIS_Sc_VlimND(i), 2).ToString & " daN", st1)
                                    cl.ACapo()
                                    cl.Inserisci(lin_txt_("--> fs = ", "--> sf = ", lc) & Math.Round(_VerFs, 2).ToString, st1)
                                    cl.ACapo()
                                    If ris_ver = RisultatoVerificaMuro.Superata Then
                                        cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                                    Else
                                        cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                                    End If
                                Case Else
                                    cl.ACapo()
                                    cl.Inserisci(lin_txt_("verifica non prevista", "verification not needed", lc), st1)
                            End Select
                        End If
                    End If
                End If
                'ribaltamento
                cl = New RelTabCella(rg)
                ' The fourth column starts with the overturning check. It is reported as not
                ' needed whenever piles are present or `VINC1_Si` is set, without calling
                ' `RisultatiPerCaso` at all.
                cl.StileCrea()
                cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cl.Inserisci(lin_txt_("- Ribaltamento - ", "- Overturning - ", lc), st2)
                cl.ACapo()
                If ESG1_pali_si OrElse VINC1_Si Then
                    cl.Inserisci(lin_txt_("verifica non prevista", "verification not needed", lc), st1)
                Else
                    ris_ver = RisultatiPerCaso(TipoVerificaMuro.GeoRibaltamento, i, -1, _VerFs, _VerSl)

                    Select Case ris_ver
                        Case RisultatoVerificaMuro.Superata
                            ' Only on a pass does the cell also report the largest nodal
                            ' displacement for this case. For each node from 1 to `fem_nnod`, the
                            ' resultant `sqrt(ori² + ver²)` is taken and the maximum is kept. For
                            ' example, a node with 0.3 and 0.4 gives 0.5, which prints as
                            ' "0.5[cm]" with the `N1` format.
                            Dim vs, ds As Double
                            vs = 0
                            For ind As Integer = 1 To f2d.fem_nnod
                                ds = Math.Sqrt(RIS_def_Ori(ind, i) * RIS_def_Ori(ind, i) + RIS_def_Ver(ind, i) * RIS_def_Ver(ind, i))
                                vs = Math.Max(vs, ds)
                            Next
                            cl.Inserisci(lin_txt_(" Stabile", " Stable", lc), st1)
                            cl.ACapo()
                            cl.Inserisci("--> fs = " & Math.Round(_VerFs, 2).ToString, st1)
                            cl.ACapo()
                            cl.Inserisci(String.Format(lin_txt_(" (spost.max.={0:N1}[cm])", " (max.displ.={0:N1}[cm])", lc), vs), st1)
                            cl.ACapo()
                            cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                        Case RisultatoVerificaMuro.NonSuperata
                            ' On a failure no displacement is given, and the safety factor is
                            ' written in the italic style `st2`, followed by the red verdict.
                            cl.Inserisci(lin_txt_(" Instabile ", " Unstable ", lc), st1)
                            cl.ACapo()
                            cl.Inserisci(lin_txt_("--> fs = ", "--> sf = ", lc) & Math.Round(_VerFs, 2).ToString, st2)
                            cl.ACapo()
                            cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                        Case Else
                            cl.Inserisci(lin_txt_("verifica non prevista", "verification not needed", lc), st1)
                    End Select
                End If

                'stab. globale
                cl.ACapo()
                cl.ACapo()
                ' The overall-stability check goes in the same cell after two line breaks. Unlike
                ' overturning, it is requested for every case regardless of piles or constraints.
                cl.Inserisci(lin_txt_("- Stab. globale - ", "- Overall stability - ", lc), st2)
                cl.ACapo()
                ris_ver = RisultatiPerCaso(TipoVerificaMuro.GeoStabilitaGlobale, i, -1, _VerFs, _VerSl)
                Select Case ris_ver
                    Case RisultatoVerificaMuro.Superata
                        cl.Inserisci("--> fs = " & Math.Round(_VerFs, 2).ToString, st1)
                        cl.ACapo()
                        cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                    Case RisultatoVerificaMuro.NonSuperata
                        ' On a failure with a negative `RIS_Sp_Ic` (no centre index), red text
                        ' replaces the safety factor. A failure with a valid index shows the
                        ' factor in italics.
                        If RIS_Sp_Ic(i) < 0 Then
                            cl.Inserisci(lin_txt_("verifica non eseguibile", "verification not needed", lc), st_ver_br)
                        Else
                            cl.Inserisci(lin_txt_("--> fs = ", "--> sf = ", lc) & Math.Round(_VerFs, 2).ToString, st2)
                        End If
                        cl.ACapo()
                        cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                    Case Else
                        cl.Inserisci(lin_txt_("verifica non prevista", "verification not needed", lc), st1)
                End Select
            Next
            ' Two closing rows each contain one cell set to span the table's four columns, with
            ' the bottom, right and left borders turned off. The second of these rows carries the
            ' caption in the small `st_g` style.
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.IntervalloColonne = 4
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.RigaDes = False
            cl.Stile.RigaSin = False
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.IntervalloColonne = 4
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.RigaDes = False
            cl.Stile.RigaSin = False
            cl.Inserisci(lin_txt_("Verifiche geotecniche della fondazione.", "Footing's geotechnical analysis.", lc), st_g)
        Else
            ' Pile branch: an introductory paragraph and a spacer, then a ten-column table with
            ' per-pile compression, tension and transverse results.
            pr = New MideVan.RelEParagrafo(rl)
            pr.Inserisci(lin_txt_("Viene valutata la portata di ogni singolo palo :", "Pile bearing capacity :", lc))
            pr = New MideVan.RelEParagrafo(rl)
            pr.Inserisci(" ")

            ' The header again uses two rows joined by turning off the inner borders. The second
            ' row gives the units or the sense of each column, and ">1;<1" appears under every
            ' safety-factor column.
            tb = New MideVan.RelETabella(rl)
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("caso", "load", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("palo", "pile", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci("N [daN]", st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci("Qtc [daN]", st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("fs", "sf", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci("Qtt [daN]", st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("fs", "sf", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci("T [daN]", st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci("Rtr [daN]", st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("fs", "sf", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            '
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("di carico", "case", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("(n° fila)", "(row num.)", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(" - ", st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("(compressione)", "(compression)", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(">1;<1", st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("(trazione)", "(tension)", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(">1;<1", st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(" - ", st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("(trasversale)", "(transversal)", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(">1;<1", st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray

            Dim ris_ver As RisultatoVerificaMuro
            Dim _VerFs As Double
            Dim _VerSl As Double

            ' Each load case is skipped unless at least one of the compression, tension or lateral
            ' pile verifications is flagged for it. An included case then gets one row per pile,
            ' so a case with three piles produces three rows, each repeating the case name.
            For ic As Integer = 0 To CAS1_num - 1
                If Not RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaCompressione, ic) AndAlso _
                   Not RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaTrazione, ic) AndAlso _
                   Not RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaLaterale, ic) Then Continue For
                For ip As Integer = 0 To ESG1_pali_num - 1
                    rg = New RelTabRiga(tb)
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    ' Here the case name and the type are written into the cell one after the
                    ' other, with no line break between them.
                    cl.Inserisci((ic + 1).ToString & " - " & CAS1_nome(ic), st1)
                    cl.Inserisci("(" & CAS1_tipo(ic).ToString & ")", st1)
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    cl.Inserisci((ip + 1).ToString, st1)
                    'nz
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    cl.Inserisci(Math.Round(RIS_Cp_pal_N(ic, ip), 1).ToString, st1)
                    'portata
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    cl.Inserisci(Math.Round(RIS_Cp_pal_Qc(ic, ip), 1).ToString, st1)
                    'fs
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    ' The compression safety factor is coloured red on a failure and green on a
                    ' pass. Any other result shows " - " in place of a number.
                    ris_ver = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaCompressione, ic, ip, _VerFs, _VerSl)
                    Select Case ris_ver
                        Case RisultatoVerificaMuro.NonSuperata
                            cl.Inserisci(Math.Round(_VerFs, 2).ToString, st_ver_br)
                        Case RisultatoVerificaMuro.Superata
                            cl.Inserisci(Math.Round(_VerFs, 2).ToString, st_ver_bg)
                        Case Else
                            cl.Inserisci(" - ", st1)
                    End Select
                    'tr
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    ' The tension capacity is printed with its sign flipped, so a stored value of
                    ' -1500 appears as "1500".
                    cl.Inserisci(Math.Round(-RIS_Cp_pal_Qt(ic, ip), 1).ToString, st1)
                    'fs
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    ' The tension safety factor follows the same colour and dash rules as
                    ' compression, with `_VerFs` refreshed by this call.
                    ris_ver = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaTrazione, ic, ip, _VerFs, _VerSl)
                    Select Case ris_ver
                        Case RisultatoVerificaMuro.NonSuperata
                            cl.Inserisci(Math.Round(_VerFs, 2).ToString, st_ver_br)
                        Case RisultatoVerificaMuro.Superata
                            cl.Inserisci(Math.Round(_VerFs, 2).ToString, st_ver_bg)
                        Case Else
                            cl.Inserisci(" - ", st1)
                    End Select

                    'traz. trasv
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    cl.Inserisci(Math.Round(RIS_Cp_pal_T(ic, ip), 1).ToString, st1)
                    'tr trasv
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    cl.Inserisci(Math.Round(RIS_Cp_pal_Tr(ic, ip), 1).ToString, st1)
                    'fs
                    cl = New RelTabCella(rg)
                    cl.StileCrea()
                    cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                    ' For lateral resistance, only `NonSuperata` is shown in red. Every other
                    ' result, including those that the other columns would show as " - ", prints
                    ' the rounded `_VerFs` in green.
                    ris_ver = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaLaterale, ic, ip, _VerFs, _VerSl)
                    If ris_ver = RisultatoVerificaMuro.NonSuperata Then
                        cl.Inserisci(Math.Round(_VerFs, 2).ToString, st_ver_br)
                    Else
                        cl.Inserisci(Math.Round(_VerFs, 2).ToString, st_ver_bg)
                    End If
                Next
            Next

            ' The two closing rows span all ten columns, and the second one holds the caption
            ' "Bearing capacity of single piles".
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.IntervalloColonne = 10
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.RigaDes = False
            cl.Stile.RigaSin = False
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.IntervalloColonne = 10
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.RigaDes = False
            cl.Stile.RigaSin = False
            cl.Inserisci(lin_txt_("Portate dei singoli pali.", "Bearing capacity of single piles.", lc), st_g)
        End If
        '****
        'RIBALTAMENTO INIZIO
        If Not ESG1_pali_si AndAlso Not VINC1_Si Then
            ' The overturning detail is built under exactly the condition opposite to the "not
            ' needed" test in the summary: no piles and no `VINC1_Si`.
            pr = New MideVan.RelEParagrafo(rl)
            pr.Inserisci(" ")
            ' This table is created without the report argument. It is attached with `rl.Aggiungi`
            ' at the end of the block, and only when it has enough rows.
            tb = New MideVan.RelETabella
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("caso ", "load", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("p. proprio muro", "wall self weight", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("p. proprio terreno", "soil self weight", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("azioni sul muro", "actions on the wall", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("azioni sul muro", "actions on the wall", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            ' The anchorage column is optional. Its header cells in both header rows and its data
            ' cell in each case row are guarded by the same `ESG1_tirt_si` flag, and they must
            ' stay in step to keep the columns aligned.
            If ESG1_tirt_si Then
                cl = New RelTabCella(rg)
                cl.Inserisci(lin_txt_("ancoraggi", "anchorages", lc), st3)
                cl.StileCrea()
                cl.Stile.RigaInf = False
                cl.Stile.SfoColore = Color.LightGray
            End If
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("attrito terreno", "soil friction", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("spinta terreno", "earth pressures", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("momento", "stabilising", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("momento", "destabilising", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("coeff. di", "safety", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.SfoColore = Color.LightGray
            '

            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("di carico", "case", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            ' The second header row states whether each moment column is stabilising or
            ' destabilising, with units in daN×cm, matching the order of the data cells written in
            ' the loop.
            cl.Inserisci(lin_txt_("(stab) [daN×cm]", "(stabilising) [daN×cm]", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("(stab) [daN×cm]", "(stabilising) [daN×cm]", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("(stab) [daN×cm]", "(stabilising) [daN×cm]", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("(instab) [daN×cm]", "(destab) [daN×cm]", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            If ESG1_tirt_si Then
                cl = New RelTabCella(rg)
                cl.Inserisci(lin_txt_("(stab) [daN×cm]", "(stabilising) [daN×cm]", lc), st3)
                cl.StileCrea()
                cl.Stile.RigaSup = False
                cl.Stile.SfoColore = Color.LightGray
            End If
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("(stab) [daN×cm]", "(stabilising) [daN×cm]", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("(instab) [daN×cm]", "(destab) [daN×cm]", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("stabilizzante [daN×cm]", "moment [daN×cm]", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("ribaltante [daN×cm]", "moment [daN×cm]", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            cl = New RelTabCella(rg)
            cl.Inserisci(lin_txt_("sicurezza", "factor", lc), st3)
            cl.StileCrea()
            cl.Stile.RigaSup = False
            cl.Stile.SfoColore = Color.LightGray
            Dim ris_ver As RisultatoVerificaMuro
            Dim _VerFs As Double
            Dim _VerSl As Double

            ' Unlike the earlier loops, this one skips no case: every load case gets a row,
            ' including cases whose overturning result is neither a pass nor a failure.
            For i As Integer = 0 To CAS1_num - 1
                'ribaltamento
                ris_ver = RisultatiPerCaso(TipoVerificaMuro.GeoRibaltamento, i, -1, _VerFs, _VerSl)
                ' The verdict and `_VerFs` are fetched before the row is built, and are used only
                ' for the last cell of the row.
                rg = New RelTabRiga(tb)
                cl = New RelTabCella(rg)
                cl.Inserisci(String.Format("{0} {1}", (i + 1), CAS1_nome(i)), st1)
                cl.ACapo()
                ' The case type is passed to the two-argument `lin_txt_` with `lc` and inserted
                ' without an explicit style.
                cl.Inserisci(lin_txt_(CAS1_tipo(i), lc))
                'stabilizzante da peso proprio muro
                cl = New RelTabCella(rg)
                ' Moments use the "N1" format: one decimal with the culture's group separator, so
                ' 123456.78 prints as "123,456.8" under an English culture.
                cl.Inserisci(String.Format("{0:N1}", RIS_ER_Mmom_pp_s(i)), st1)
                'stabilizzante da peso proprio terreno
                cl = New RelTabCella(rg)
                cl.Inserisci(String.Format("{0:N1}", RIS_ER_Mmom_pt_s(i)), st1)
                'stabilizzante da azioni sul muro
                cl = New RelTabCella(rg)
                cl.Inserisci(String.Format("{0:N1}", RIS_ER_Mmom_am_s(i)), st1)
                'ribaltante da azioni sul muro
                cl = New RelTabCella(rg)
                cl.Inserisci(String.Format("{0:N1}", RIS_ER_Mmom_am_r(i)), st1)
                'stabilizzante da ancoraggi
                If ESG1_tirt_si Then
                    cl = New RelTabCella(rg)
                    cl.Inserisci(String.Format("{0:N1}", RIS_ER_Mmom_an_s(i)), st1)
                End If
                'stabilizzante da attrito terreno
                cl = New RelTabCella(rg)
                cl.Inserisci(String.Format("{0:N1}", RIS_ER_Mmom_st_s(i)), st1)
                'ribaltante da spinta terreno
                cl = New RelTabCella(rg)
                cl.Inserisci(String.Format("{0:N1}", RIS_ER_Mmom_st_r(i)), st1)
                'stabilizzante totale
                cl = New RelTabCella(rg)
                ' The total stabilising and total overturning moments come from their own result
                ' arrays; they are not summed here from the partial columns.
                cl.Inserisci(String.Format("{0:N1}", RIS_ER_Mmom_s(i)), st1)
                'ribaltante totale
                cl = New RelTabCella(rg)
                cl.Inserisci(String.Format("{0:N1}", RIS_ER_Mmom_r(i)), st1)
                'coefficiente di sicurezza
                Select Case ris_ver
                    ' The safety factor is always printed, rounded to 2 decimals. It is green on a
                    ' pass, red on a failure, and plain `st1` for any other result.
                    Case RisultatoVerificaMuro.Superata
                        cl = New RelTabCella(rg)
                        cl.Inserisci(String.Format("{0}", Math.Round(_VerFs, 2)), st_ver_bg)
                    Case RisultatoVerificaMuro.NonSuperata
                        cl = New RelTabCella(rg)
                        cl.Inserisci(String.Format("{0}", Math.Round(_VerFs, 2)), st_ver_br)
                    Case Else
                        cl = New RelTabCella(rg)
                        cl.Inserisci(String.Format("{0}", Math.Round(_VerFs, 2)), st1)
                End Select
            Next

            ' The closing rows span 11 columns with anchorages and 10 without, matching the header
            ' cell count under the same flag.
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            If ESG1_tirt_si Then
                cl.IntervalloColonne = 11
            Else
                cl.IntervalloColonne = 10
            End If
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.RigaDes = False
            cl.Stile.RigaSin = False
            rg = New RelTabRiga(tb)
            cl = New RelTabCella(rg)
            If ESG1_tirt_si Then
                cl.IntervalloColonne = 11
            Else
                cl.IntervalloColonne = 10
            End If
            cl.StileCrea()
            cl.Stile.RigaInf = False
            cl.Stile.RigaDes = False
            cl.Stile.RigaSin = False
            cl.Inserisci(lin_txt_("Dettaglio della verifica di ribaltamento.", "Overturning stability analysis detail.", lc))
            ' The four fixed rows are the two header rows and the two closing rows, so the table
            ' is added only when at least one case row exists.
            If tb.NumeroRighe > 4 Then rl.Aggiungi(tb)
        End If
        'RIBALTAMENTO FINE
        '****
        'STABILITà GLOBALE INIZIO
        pr = New MideVan.RelEParagrafo(rl)
        pr.Inserisci(" ")
        ' The overall-stability table is also created without the report argument. It gets its
        ' rows case by case and is attached to `rl` only if any case produced output.
        tb = New MideVan.RelETabella
        For i As Integer = 0 To CAS1_num - 1
            ' These locals are declared inside the loop, and `_fsc` receives the safety factor for
            ' the current case from `RisultatiPerCaso`.
            Dim _fsc As Double
            Dim _VerSl As Double
            Dim ris_ver As RisultatoVerificaMuro
            ris_ver = RisultatiPerCaso(TipoVerificaMuro.GeoStabilitaGlobale, i, -1, _fsc, _VerSl)
            Select Case ris_ver
                Case RisultatoVerificaMuro.Superata
                    rg = New RelTabRiga(tb)
                    cl = New RelTabCella(rg)
                    ' When both the Fellenius and the Bishop methods are enabled, the description
                    ' cell spans two columns, so it sits above the two image cells written in the
                    ' next row.
                    If STB1_Ctr_met_fel <> 0 AndAlso STB1_Ctr_met_bis <> 0 Then cl.IntervalloColonne = 2
                    cl.Inserisci(lin_txt_("Caso: ", "Load Case: ", lc) & CAS1_nome(i) & " (" & lin_txt_(CAS1_tipo(i), lc) & ")", st1)
                    cl.Inserisci(lin_txt_(". Descrizione: ", ". Description: ", lc) & CAS1_desc(i), st1)
                    ' The slip-circle centre is printed 1-based, so a stored index of 0 reads
                    ' "Center = 1". It is printed only when the index is non-negative.
                    If RIS_Sp_Ic(i) >= 0 Then
                        cl.Inserisci(lin_txt_(". Centro = ", ". Center = ", lc) & (RIS_Sp_Ic(i) + 1).ToString, st1)
                    End If
                    cl.Inserisci(lin_txt_(". fs = ", ". sf = ", lc) & Math.Round(_fsc, 2).ToString, st1)
                    cl.Inserisci(lin_txt_(" [Verificato]", " [Satisfactory]", lc), st_ver_bg)
                Case RisultatoVerificaMuro.NonSuperata
                    rg = New RelTabRiga(tb)
                    cl = New RelTabCella(rg)
                    If STB1_Ctr_met_fel <> 0 AndAlso STB1_Ctr_met_bis <> 0 Then cl.IntervalloColonne = 2
                    cl.Inserisci(lin_txt_("Caso: ", "Load Case: ", lc) & CAS1_nome(i) & " (" & lin_txt_(CAS1_tipo(i), lc) & ")", st1)
                    cl.Inserisci(lin_txt_(". Descrizione: ", ". Description: ", lc) & CAS1_desc(i), st1)
                    ' On a failure, a negative centre index replaces both the centre and the
                    ' safety factor with a red note. A valid index shows the factor in italics.
                    If RIS_Sp_Ic(i) < 0 Then
                        cl.Inserisci(lin_txt_(". Verifica non eseguibile.", ". Verification not needed.", lc), st_ver_br)
                    Else
                        cl.Inserisci(lin_txt_(". Centro = ", ". Center = ", lc) & (RIS_Sp_Ic(i) + 1).ToString, st1)
                        cl.Inserisci(lin_txt_(". fs = ", ". sf = ", lc) & Math.Round(_fsc, 2).ToString, st2)
                    End If
                    cl.Inserisci(lin_txt_(" [Non Verificato]", " [Failure]", lc), st_ver_br)
                Case Else
                    ' Cases that are neither passed nor failed get no description row and also no
                    ' image row, because `Continue For` skips the code below.
                    Continue For
            End Select
            ' After each described case comes an image row, with one cell for each enabled method:
            ' Fellenius first, then Bishop.
            rg = New RelTabRiga(tb)
            If STB1_Ctr_met_fel <> 0 Then
                cl = New RelTabCella(rg)
                cl.StileCrea()
                cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                ' `Path.GetTempFileName` creates an empty uniquely named temporary file and
                ' returns its path. `Img_StabilitaPendio` is given that path, and if it returns
                ' false the cell shows "ERROR" instead of an image.
                Dim _fp As String = System.IO.Path.GetTempFileName
                If Img_StabilitaPendio(_fp, i, MCalPendioEquLimite.Fellenius, lc) Then
                    cl.Immagine(_fp, RelImmagine.RelImgFormato.PNG, RelStileImm.RelDimImmagine.Massime, 8.5, 8)
                Else
                    cl.Inserisci(lin_txt_("ERRORE", "ERROR", lc))
                End If
            End If
            If STB1_Ctr_met_bis <> 0 Then
                cl = New RelTabCella(rg)
                cl.StileCrea()
                cl.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                'immagine
                Dim _fp As String = System.IO.Path.GetTempFileName
                ' The Bishop image follows the same temporary-file pattern, using a new path for
                ' each image.
                If Img_StabilitaPendio(_fp, i, MCalPendioEquLimite.Bishop, lc) Then
                    cl.Immagine(_fp, RelImmagine.RelImgFormato.PNG, RelStileImm.RelDimImmagine.Massime, 8.5, 8)
                Else
                    cl.Inserisci(lin_txt_("ERRORE", "ERROR", lc))
                End If
            End If
        Next
        ' The closing rows use the same two-column span rule as the description cells.
        rg = New RelTabRiga(tb)
        cl = New RelTabCella(rg)
        If STB1_Ctr_met_fel <> 0 AndAlso STB1_Ctr_met_bis <> 0 Then cl.IntervalloColonne = 2
        cl.StileCrea()
        cl.Stile.RigaInf = False
        cl.Stile.RigaDes = False
        cl.Stile.RigaSin = False
        rg = New RelTabRiga(tb)
        cl = New RelTabCella(rg)
        If STB1_Ctr_met_fel <> 0 AndAlso STB1_Ctr_met_bis <> 0 Then cl.IntervalloColonne = 2
        cl.StileCrea()
        cl.Stile.RigaInf = False
        cl.Stile.RigaDes = False
        cl.Stile.RigaSin = False
        cl.Inserisci(lin_txt_("Dettaglio della verifica di stabilità globale.", "Overall stability analysis detail.", lc))
        ' Only the two closing rows are always present, so the table is added when at least one
        ' case wrote a row.
        If tb.NumeroRighe > 2 Then rl.Aggiungi(tb)
        'STABILITà GLOBALE FINE
        '****

    End Sub

End Module
End Namespace

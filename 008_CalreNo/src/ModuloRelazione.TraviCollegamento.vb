' Writes the report chapter that verifies the tie beams between plinths, into the report object
' passed in. Exactly one of three code-based branches runs, chosen by the first true flag among
' PL5_DM_ok, PL5_EC_ok and PL5_NTC_ok, and only if the matching seismic flag is also set. Each
' branch prints a heading and the seismic parameters, then may stop early with an explanatory
' paragraph. Otherwise it describes the chosen reinforcement and builds a table with one row per
' used beam. Every value comes from module-level PL1, PL6, PL9 and PL11 state, which must already
' hold computed results before this runs.
Imports System.Math

Imports MideVan


Partial Module ModuloRelazione

    ''' <summary>
    ''' Each New RelEParagrafo, RelETitolo or RelETabella receives rl and is appended to it in
    ''' creation order, so the order of statements here is the order of the printed chapter. Nothing
    ''' is returned, and an early Exit Sub leaves the report with whatever was added up to that
    ''' point.
    ''' </summary>
    Sub Cap8_3(ByVal rl As RelRelazione)
        Dim paragrafo As RelEParagrafo
        Dim tabella As RelETabella
        Dim cella As RelTabCella
        Dim titolo As RelETitolo
        Dim riga As RelTabRiga

        ' StileNormale keeps the defaults of RelStileTes. The three styles below change only one
        ' property each: a smaller character height for unit labels and captions, and red or green
        ' colour to mark failed or passed checks in the table.
        Dim StileNormale As RelStileTes
        StileNormale = New RelStileTes
        Dim StileNormalePiccolo As RelStileTes
        StileNormalePiccolo = New RelStileTes
        StileNormalePiccolo.CarAltezza = 8
        ' StileErrore (red) marks a required area that is zero or not met by the provided area.
        ' StileOK (green) marks a check that passes; the comparisons inside each branch decide
        ' which one is used.
        Dim StileErrore As RelStileTes
        StileErrore = New RelStileTes
        StileErrore.CarColore = System.Drawing.Color.Red
        Dim StileOK As RelStileTes
        StileOK = New RelStileTes
        StileOK.CarColore = System.Drawing.Color.Green

        ' The three code branches are exclusive because of ElseIf: if PL5_DM_ok is true, the EC
        ' and NTC flags are never examined. When the code flag is true but its seismic flag is
        ' false, the chapter adds nothing at all.
        If PL5_DM_ok Then
            If PL11_Sisma_DM_OK Then
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                ' The title is created at level 2, with two blank paragraphs before it and one
                ' after it for spacing; the EC and NTC branches repeat the same layout.
                titolo = New RelETitolo("- Verifica Travi di collegamento.", 2, rl)

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                ' When no beams are in use the chapter ends with only a warning that relative
                ' horizontal ground displacements between plinths must be checked, and no table is
                ' built.
                If TraviUtilizzate() = 0 Then
                    paragrafo = New RelEParagrafo(rl)
                    Call paragrafo.Inserisci("Attenzione, se non si inseriscono travi di collegamento è necessario verificare gli spostamenti orizzontali relativi del terreno tra i singoli plinti!")
                    Exit Sub
                End If

                ' At grade 6 the message says no seismic check is needed and the sub returns.
                ' Grades 9 and 12 only print the grade and carry on. Any other grade value leaves
                ' this paragraph empty and still builds the table.
                paragrafo = New RelEParagrafo(rl)
                If PL11_Sisma_DM_Grado = Sisma_DM_grado.grado_6 Then
                    Call paragrafo.Inserisci("Grado di sismicità selezionato = 6, non è necessario verificare le travi di collegamento al sisma.")
                    Exit Sub
                ElseIf PL11_Sisma_DM_Grado = Sisma_DM_grado.grado_9 Then
                    Call paragrafo.Inserisci("Grado di sismicità selezionato = 9.")
                ElseIf PL11_Sisma_DM_Grado = Sisma_DM_grado.grado_12 Then
                    Call paragrafo.Inserisci("Grado di sismicità selezionato = 12.")
                End If

                ' Reinforcement is described as four longitudinal bars plus stirrups. The
                ' diameters are stored in centimetres and multiplied by 10 for display in
                ' millimetres, so PL6_tra_phi = 1.6 prints as 16 mm.
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("Armatura selezionata per le travi di collegamento : ")
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("- longitudinale : 4 barre di diamentro ")
                ' The lone " f " is inserted with the Greek character type so that it appears as
                ' the Greek letter used for the diameter symbol, between the plain-text parts of
                ' the same paragraph.
                Call paragrafo.Inserisci(" f ", RelStileTes.RelCarTipo.Greco)
                Call paragrafo.Inserisci(" = " & CStr(PL6_tra_phi * 10) & " mm.")
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("- trasversale : staffe di diamentro ")
                Call paragrafo.Inserisci(" f ", RelStileTes.RelCarTipo.Greco)
                Call paragrafo.Inserisci(" = " & CStr(PL6_tra_staf_phi * 10) & " mm.")

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                ' The DM table has seven columns. The two header rows, the data rows and the
                ' footer span of 7 below must all agree on that count.
                tabella = New RelETabella(rl)

                ' First header row: column names on a light grey background, with the bottom
                ' border removed so that this row joins the unit row below it and the pair reads
                ' as one header band.
                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                Call cella.Inserisci("trave", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Max N (estremi)", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Area eff. Long.", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Area ric. Long.", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Area eff. Staffe", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Area ric. Staffe", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Passo Staffe", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray

                ' Second header row: units in the small style, with the top border removed to meet
                ' the row above. Column order must match the cells that the loop adds for each
                ' beam.
                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                Call cella.Inserisci("(pi-pf)", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[daN]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cmq]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cmq]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cmq/m]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cmq/m]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cm]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray

                ' Provided longitudinal area in cm² for four bars of diameter PL6_tra_phi in cm:
                ' 4·π·(φ/2)². For φ = 1.6 each bar gives about 2.011, so yyy is about 8.04. The
                ' value is computed once because every beam shares the same bar size.
                Dim yyy As Double = (((PL6_tra_phi * 0.5) ^ 2) * PI) * 4
                ' yyys is recomputed for each beam inside the loop, since the stirrup spacing
                ' varies from beam to beam.
                Dim yyys As Double = 0
                ' Indexes 0 to PL1_n_travi − 1 address PL1_tipo_trave, PL1_p0_trave, PL1_p1_trave
                ' and PL9_tra in parallel. Beams of type nessuno are skipped without a row, so the
                ' printed beam numbers can have gaps.
                For i As Integer = 0 To PL1_n_travi - 1
                    If PL1_tipo_trave(i) <> tipo_trave.nessuno Then
                        riga = New RelTabRiga(tabella)
                        cella = New RelTabCella(riga)
                        ' The beam label uses 1-based numbers in the form beam(start plinth-end
                        ' plinth): i = 0 with plinths 2 and 5 gives "1(3-6)".
                        Call cella.Inserisci(String.Format("{2}({0}-{1})", PL1_p0_trave(i) + 1, PL1_p1_trave(i) + 1, i + 1), StileNormale)
                        cella = New RelTabCella(riga)
                        ' "{0:0}" rounds the maximum axial force to a whole number with no group
                        ' separators. This cell sits under the [daN] unit label.
                        Call cella.Inserisci(String.Format("{0:0}", PL9_tra(i).travi_Nmax), StileNormale)
                        cella = New RelTabCella(riga)
                        Call cella.Inserisci(String.Format("{0:N2}", yyy, StileNormale))
                        cella = New RelTabCella(riga)
                        ' The required longitudinal area is shown as plain text with no pass/fail
                        ' colour; in this branch only the stirrup column gets colour coding.
                        Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afr), StileNormale)
                        ' Provided stirrup area per metre: (100 / spacing in cm) stirrups per
                        ' metre, times two legs of area π·(φs/2)². With φs = 0.8 cm and a spacing
                        ' of 20 cm: 5 × 2 × 0.503 ≈ 5.03 cm²/m.
                        yyys = (100 / PL9_tra(i).travi_passoS) * (((PL6_tra_staf_phi * 0.5) ^ 2) * PI) * 2
                        cella = New RelTabCella(riga)
                        Call cella.Inserisci(String.Format("{0:N2}", yyys, StileNormale))
                        cella = New RelTabCella(riga)
                        ' A required stirrup area of zero is shown in red. Otherwise the cell is
                        ' green only when the provided area is strictly greater than the required
                        ' one; an exactly equal value falls into the red case.
                        If PL9_tra(i).travi_Afstaf = 0 Then
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afstaf), StileErrore)
                        ElseIf yyys > PL9_tra(i).travi_Afstaf Then
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afstaf), StileOK)
                        Else
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afstaf), StileErrore)
                        End If
                        cella = New RelTabCella(riga)
                        ' The stirrup spacing is printed as a whole number under the [cm] unit
                        ' label, and this cell closes the seven cells of the row.
                        Call cella.Inserisci(String.Format("{0:N0}", PL9_tra(i).travi_passoS), StileNormale)
                    End If
                Next

                ' Two footer rows each hold a single cell spanning all seven columns. Their left,
                ' right and bottom borders are turned off, so only a top line remains to close the
                ' table.
                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                cella.IntervalloColonne = 7
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False
                ' Only this second spanning cell receives text. The first one stays empty and
                ' serves to draw the closing line and spacing under the data rows.
                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                cella.IntervalloColonne = 7
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False

                ' Because the variable cella now refers to the second footer cell, the small "
                ' verifica travi" caption goes there and not into the first one.
                Call cella.Inserisci(" verifica travi", StileNormalePiccolo)
            End If
        ElseIf PL5_EC_ok Then
            If PL11_Sisma_EC_OK Then
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                titolo = New RelETitolo("- Verifica Travi di collegamento.", 2, rl)

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                ' Same early exit as in the DM branch: with no beams in use, the chapter shows
                ' only the relative-displacement warning.
                If TraviUtilizzate() = 0 Then
                    paragrafo = New RelEParagrafo(rl)
                    Call paragrafo.Inserisci("Attenzione, se non si inseriscono travi di collegamento è necessario verificare gli spostamenti orizzontali relativi del terreno tra i singoli plinti!")
                    Exit Sub
                End If

                ' Zones 1 to 4 are printed as they are. Unlike DM grade 6, no zone stops the
                ' branch here, and a value outside the four leaves the paragraph empty.
                paragrafo = New RelEParagrafo(rl)
                If PL11_Sisma_EC_Zona = Sisma_EC_zona.zona_1 Then
                    Call paragrafo.Inserisci("Zona sismica selezionata = 1.")
                ElseIf PL11_Sisma_EC_Zona = Sisma_EC_zona.zona_2 Then
                    Call paragrafo.Inserisci("Zona sismica selezionata = 2.")
                ElseIf PL11_Sisma_EC_Zona = Sisma_EC_zona.zona_3 Then
                    Call paragrafo.Inserisci("Zona sismica selezionata = 3.")
                ElseIf PL11_Sisma_EC_Zona = Sisma_EC_zona.zona_4 Then
                    Call paragrafo.Inserisci("Zona sismica selezionata = 4.")
                End If

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("Armatura selezionata per le travi di collegamento :")
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("- longitudinale : 4 barre di diamentro ")
                Call paragrafo.Inserisci(" f ", RelStileTes.RelCarTipo.Greco)
                Call paragrafo.Inserisci(" = " & CStr(PL6_tra_phi * 10) & " mm.")
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("- trasversale : staffe di diamentro ")
                Call paragrafo.Inserisci(" f ", RelStileTes.RelCarTipo.Greco)
                Call paragrafo.Inserisci(" = " & CStr(PL6_tra_staf_phi * 10) & " mm.")

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                ' The EC table has five columns, namely beam, maximum shear, provided area,
                ' required area and stirrup spacing, which matches the footer span of 5.
                tabella = New RelETabella(rl)

                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                Call cella.Inserisci("trave", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                ' This header names the maximum shear force, and the data rows fill it from
                ' travi_Tmax, where the DM branch uses travi_Nmax.
                Call cella.Inserisci("Max T (estremi)", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Area Effettiva", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Area Richiesta", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Passo Staffe", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray

                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                Call cella.Inserisci("(pi-pf)", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[daN]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cmq]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cmq]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cm]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray

                ' The same four-bar longitudinal area as in the DM branch, in cm², shared by every
                ' beam row of this table.
                Dim yyy As Double = (((PL6_tra_phi * 0.5) ^ 2) * PI) * 4
                For i As Integer = 0 To PL1_n_travi - 1
                    If PL1_tipo_trave(i) <> tipo_trave.nessuno Then
                        riga = New RelTabRiga(tabella)
                        cella = New RelTabCella(riga)
                        Call cella.Inserisci(String.Format("{2}({0}-{1})", PL1_p0_trave(i) + 1, PL1_p1_trave(i) + 1, i + 1), StileNormale)
                        cella = New RelTabCella(riga)
                        ' The shear value is rounded to an integer, so 1234.6 prints as 1235.
                        Call cella.Inserisci(String.Format("{0:0}", PL9_tra(i).travi_Tmax), StileNormale)
                        cella = New RelTabCella(riga)
                        Call cella.Inserisci(String.Format("{0:N2}", yyy), StileNormale)
                        cella = New RelTabCella(riga)
                        ' The required longitudinal area is coloured here. Zero is red, a provided
                        ' area strictly greater than the requirement is green, and equal or
                        ' smaller is red.
                        If PL9_tra(i).travi_Afr = 0 Then
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afr), StileErrore)
                        ElseIf yyy > PL9_tra(i).travi_Afr Then
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afr), StileOK)
                        Else
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afr), StileErrore)
                        End If
                        cella = New RelTabCella(riga)
                        Call cella.Inserisci(String.Format("{0:N0}", PL9_tra(i).travi_passoS), StileNormale)
                    End If
                Next

                ' Same two-row borderless footer as in the DM branch, spanning 5 columns to match
                ' this table.
                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                cella.IntervalloColonne = 5
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False
                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                cella.IntervalloColonne = 5
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False

                ' The caption is again written into the second spanning cell, the one currently
                ' held in cella.
                Call cella.Inserisci(" verifica travi", StileNormalePiccolo)
            End If
        ElseIf PL5_NTC_ok Then

            ' The NTC branch prints more seismic input than the others (zone, soil category,
            ' topographic category, ag and Fo) before deciding whether the check is needed.
            If PL11_Sisma_NTC_OK Then
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                titolo = New RelETitolo("- Verifica Travi di collegamento.", 2, rl)

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                If TraviUtilizzate() = 0 Then
                    paragrafo = New RelEParagrafo(rl)
                    Call paragrafo.Inserisci("Attenzione, se non si inseriscono travi di collegamento è necessario verificare gli spostamenti orizzontali relativi del terreno tra i singoli plinti!")
                    Exit Sub
                End If

                paragrafo = New RelEParagrafo(rl)
                ' Any zone value outside 1 to 4 leaves an empty paragraph. The same holds for the
                ' soil and topographic selections below.
                If PL11_Sisma_NTC_Zona = Sisma_NTC_zona.zona_1 Then
                    Call paragrafo.Inserisci("Zona sismica selezionata = 1.")
                ElseIf PL11_Sisma_NTC_Zona = Sisma_NTC_zona.zona_2 Then
                    Call paragrafo.Inserisci("Zona sismica selezionata = 2.")
                ElseIf PL11_Sisma_NTC_Zona = Sisma_NTC_zona.zona_3 Then
                    Call paragrafo.Inserisci("Zona sismica selezionata = 3.")
                ElseIf PL11_Sisma_NTC_Zona = Sisma_NTC_zona.zona_4 Then
                    Call paragrafo.Inserisci("Zona sismica selezionata = 4.")
                End If

                ' Soil category A is handled again below, where it makes the branch stop, so it
                ' must be listed here first for the reader to see the category.
                paragrafo = New RelEParagrafo(rl)
                If PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.tipo_A Then
                    Call paragrafo.Inserisci("Categoria terreno = A.")
                ElseIf PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.tipo_B Then
                    Call paragrafo.Inserisci("Categoria terreno = B.")
                ElseIf PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.tipo_C Then
                    Call paragrafo.Inserisci("Categoria terreno = C.")
                ElseIf PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.tipo_D Then
                    Call paragrafo.Inserisci("Categoria terreno = D.")
                End If

                ' The topographic category is only reported; nothing later in this sub depends on
                ' it.
                paragrafo = New RelEParagrafo(rl)
                If PL11_Sisma_NTC_Ctop = Sisma_NTC_Ctop.tipo_1 Then
                    Call paragrafo.Inserisci("Categoria topografica = 1.")
                ElseIf PL11_Sisma_NTC_Ctop = Sisma_NTC_Ctop.tipo_2 Then
                    Call paragrafo.Inserisci("Categoria topografica = 2.")
                ElseIf PL11_Sisma_NTC_Ctop = Sisma_NTC_Ctop.tipo_3 Then
                    Call paragrafo.Inserisci("Categoria topografica = 3.")
                ElseIf PL11_Sisma_NTC_Ctop = Sisma_NTC_Ctop.tipo_4 Then
                    Call paragrafo.Inserisci("Categoria topografica = 4.")
                End If

                paragrafo = New RelEParagrafo(rl)
                ' PL11_Sisma_NTC_Ag is divided by 100 for display in m/s², so a stored 250 prints
                ' as 2.5. The value is formatted with the default numeric format, with no fixed
                ' number of decimals.
                Call paragrafo.Inserisci(String.Format("ag = {0} m/s^2", PL11_Sisma_NTC_Ag / 100))
                paragrafo = New RelEParagrafo(rl)
                ' Fo is printed unformatted, followed by an empty paragraph used as a spacer
                ' before the decision message.
                Call paragrafo.Inserisci(String.Format("Fo = {0}", PL11_Sisma_NTC_Fo))
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("")

                paragrafo = New RelEParagrafo(rl)
                ' Zone 4 is tested first. If the zone is 4 and the soil is also A, only the zone-4
                ' message appears. Either case stops the chapter before any reinforcement text or
                ' table.
                If PL11_Sisma_NTC_Zona = Sisma_NTC_zona.zona_4 Then
                    Call paragrafo.Inserisci("E' stata selezionata ""Zona sismica 4"" : la verifica sismica non è richiesta.")
                    Exit Sub
                ElseIf PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.tipo_A Then
                    Call paragrafo.Inserisci("E' stata selezionata  ""Categoria terreno = A"" : la verifica sismica non è richiesta.")
                    Exit Sub
                End If

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("Armatura selezionata per le travi di collegamento :")
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("- longitudinale : 4 barre di diamentro ")
                Call paragrafo.Inserisci(" f ", RelStileTes.RelCarTipo.Greco)
                Call paragrafo.Inserisci(" = " & CStr(PL6_tra_phi * 10) & " mm.")
                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci("- trasversale : staffe di diamentro ")
                Call paragrafo.Inserisci(" f ", RelStileTes.RelCarTipo.Greco)
                Call paragrafo.Inserisci(" = " & CStr(PL6_tra_staf_phi * 10) & " mm.")

                paragrafo = New RelEParagrafo(rl)
                Call paragrafo.Inserisci(" ")

                ' The NTC table uses the same five-column layout as the EC table, and its footer
                ' spans 5 columns.
                tabella = New RelETabella(rl)

                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                Call cella.Inserisci("trave", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                ' "Norm" heads the axial-force column, which is filled from travi_NmaxNTC rather
                ' than from the DM field travi_Nmax.
                Call cella.Inserisci("Norm", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Area Acc Effettiva", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Area Acc Richiesta", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("Passo Staffe", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray

                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                Call cella.Inserisci("(pi-pf)", StileNormale)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[daN]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cmq]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cmq]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray
                cella = New RelTabCella(riga)
                Call cella.Inserisci("[cm]", StileNormalePiccolo)
                Call cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
                cella.Stile.SfoColore = Color.LightGray

                ' The provided longitudinal area is recomputed for this branch with the same
                ' four-bar formula as before.
                Dim yyy As Double = (((PL6_tra_phi * 0.5) ^ 2) * PI) * 4
                For i As Integer = 0 To PL1_n_travi - 1
                    If PL1_tipo_trave(i) <> tipo_trave.nessuno Then
                        riga = New RelTabRiga(tabella)
                        cella = New RelTabCella(riga)
                        Call cella.Inserisci(String.Format("{2}({0}-{1})", PL1_p0_trave(i) + 1, PL1_p1_trave(i) + 1, i + 1), StileNormale)
                        cella = New RelTabCella(riga)
                        ' The NTC axial force is rounded to an integer with the "{0:0}" format,
                        ' under the [daN] unit label.
                        Call cella.Inserisci(String.Format("{0:0}", PL9_tra(i).travi_NmaxNTC), StileNormale)
                        cella = New RelTabCella(riga)
                        Call cella.Inserisci(String.Format("{0:N2}", yyy), StileNormale)
                        cella = New RelTabCella(riga)
                        ' Zero required area is red. Here an equal provided area counts as a pass,
                        ' since the test is yyy >= Afr, unlike the strict test in the EC branch.
                        ' Smaller provided area is red.
                        If PL9_tra(i).travi_Afr = 0 Then
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afr), StileErrore)
                        ElseIf yyy >= PL9_tra(i).travi_Afr Then
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afr), StileOK)
                        ElseIf yyy < PL9_tra(i).travi_Afr Then
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afr), StileErrore)
                        ElseIf yyy = 0 Then
                            Call cella.Inserisci(String.Format("{0:N2}", PL9_tra(i).travi_Afr), StileErrore)
                        End If
                        cella = New RelTabCella(riga)
                        Call cella.Inserisci(String.Format("{0:N0}", PL9_tra(i).travi_passoS), StileNormale)
                    End If
                Next

                ' The closing footer has the same structure as in the other branches. Only the
                ' second spanning row carries the caption, which is added below after its borders
                ' are set.
                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                cella.IntervalloColonne = 5
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False
                riga = New RelTabRiga(tabella)
                cella = New RelTabCella(riga)
                cella.IntervalloColonne = 5
                Call cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False

                Call cella.Inserisci(" verifica travi", StileNormalePiccolo)
            End If
        End If

    End Sub
End Module

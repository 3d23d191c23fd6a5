#Region "Imports"

Imports System.Math

Imports TpLin = MideVan.ISTipoLinguaggio
Imports errChk = Ambiente_Strutture_Lib.ManErr

#End Region 'Imports

Partial Module ModuloRelazione

#Region "Capitolo_7"
    ''' <summary>
    ''' Writes the geotechnical-checks chapter into rl from results held in shared arrays and flags
    ''' declared outside this method (PL1_, PL2_, PL9_, PL10_, PL11_, ris_cp_pal_ and the rel_cb_
    ''' switches). Each section has its own rel_cb_ flag and is written independently of the others:
    ''' maximum soil pressure, bearing capacity and sliding, settlements, blinding-layer stresses,
    ''' and soil stresses followed by a GEO-only table. Mesh points are stored from zero and printed
    ''' from one. No explicit add call follows any New, so the order in which elements are
    ''' constructed is the order they take in the report.
    ''' </summary>
    Sub Capitolo_7(ByVal rl As MideVan.RelRelazione)
        ' ind_cas walks the load combinations, ind_pl the mesh points from 0 to PL1_n_plinti - 1,
        ' and ind_ver the vertices of one point. Every loop resets its own index at the start, so
        ' no section depends on the value another section left behind.
        Dim ind_cas As Integer
        Dim ind_pl As Integer
        Dim ind_ver As Integer

        Dim n_capitolo As Integer = 0
        Dim Titolo As MideVan.RelETitolo
        Dim par As MideVan.RelEParagrafo
        Dim tab As MideVan.RelETabella
        Dim riga As MideVan.RelTabRiga
        Dim cella As MideVan.RelTabCella
        ' These handles point only at the element currently being filled. A cell's style must be
        ' set before the next New RelTabCella, because after that the variable refers to the new
        ' cell.
        Dim str_stile, str_stile_ross, str_stile_verd, str_stile_corsivo As MideVan.RelStileTes
        ' fs_ammi is the threshold for the bearing-capacity factor of safety and fs_ammi_geo is
        ' the threshold for sliding. Both are set once below and then read in the bearing-capacity
        ' rows.
        Dim fs_ammi As Double
        Dim fs_ammi_geo As Double
        ' num_pal is the zero-based pile index within one footing. It also serves as the second
        ' index into the ris_cp_pal_ arrays and is printed plus one.
        Dim num_pal As Integer

        ' The chapter title passes 1 as its second argument, while every section title below
        ' passes 2.
        Titolo = New MideVan.RelETitolo("- Verifiche geotecniche.", 1, rl)
        n_capitolo += 1
        ' The title is followed by two paragraphs that each hold a single space, so they separate
        ' the title from the content.
        par = New MideVan.RelEParagrafo(rl)
        par.Inserisci(" ")

        'Inserisco un altro paragrafo vuoto
        par = New MideVan.RelEParagrafo(rl)
        par.Inserisci(" ")

        ' When the geotechnical analysis did not run, the chapter holds only its title and a
        ' notice, and no section below is written.
        If Not AnalisiGeoOK Then
            'Non è stato possibile eseguire le verifiche geotecniche
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("Non è stato possibile eseguire le verifiche geotecniche. ")
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")
            ' Exiting here also skips the style setup and every rel_cb_ section. When AnalisiGeoOK
            ' is False, none of those flags has any effect.
            Exit Sub
        End If

        'Imposto i coefficienti di sicurezza
        fs_ammi = 0.0
        ' DM, EC and NTC all lead to 1.0. The If/ElseIf therefore only separates "some standard
        ' flag is set" (1.0) from "none is set" (0.0), and DM is tested first.
        If PL5_DM_ok Then
            fs_ammi = 1.0
        ElseIf PL5_EC_ok Or PL5_NTC_ok Then
            fs_ammi = 1.0
        End If
        fs_ammi_geo = 0.0
        ' The sliding threshold follows the same rule as fs_ammi. For example, with only
        ' PL5_NTC_ok set, both thresholds become 1.0.
        If PL5_DM_ok Then
            fs_ammi_geo = 1.0
        ElseIf PL5_EC_ok Or PL5_NTC_ok Then
            fs_ammi_geo = 1.0
        End If

        'Define the styles that you'll use
        Dim str_stile_piccolo As New MideVan.RelStileTes
        ' The 8-point style is used for unit labels and table captions.
        str_stile_piccolo.CarAltezza = 8

        ' The default text style is left unchanged. It is used for labels and for values that pass
        ' their check.
        str_stile = New MideVan.RelStileTes

        str_stile_ross = New MideVan.RelStileTes
        ' Red marks a factor of safety below its threshold, in the bearing-capacity, sliding and
        ' pile tables.
        str_stile_ross.CarColore = Color.Red

        str_stile_verd = New MideVan.RelStileTes
        ' Green marks a factor of safety at or above its threshold. Every FS cell therefore gets
        ' either red or green.
        str_stile_verd.CarColore = Color.Green

        str_stile_corsivo = New MideVan.RelStileTes
        ' The violet style marks values beyond a set limit, such as a settlement above the maximum
        ' or a settlement that could not be computed.
        str_stile_corsivo.CarColore = Color.DarkViolet

        ' trov_pl_su_pa decides whether the pile-capacity table is written. trov_pl_su_ter decides
        ' whether the soil-pressure and bearing tables are written. Both can be true at once.
        Dim trov_pl_su_pa As Boolean = False
        'verifica se esistono plinti su pali
        For ind_pl = 0 To PL1_n_plinti - 1
            ' The scan stops at the first point on piles. With PL1_n_plinti = 0 the loop body
            ' never runs, and the flag stays False.
            If PuntoMagliaSuPali(ind_pl) Then
                trov_pl_su_pa = True
                Exit For
            End If
        Next ind_pl

        Dim trov_pl_su_ter As Boolean = False
        'verifica se esistono plinti su terreno
        For ind_pl = 0 To PL1_n_plinti - 1
            ' This is a separate scan for any point not on piles. With a mix of points, both flags
            ' end up True, and the soil and pile tables are both written.
            If Not PuntoMagliaSuPali(ind_pl) Then
                trov_pl_su_ter = True
                Exit For
            End If
        Next ind_pl

        'massimo valore delle pressioni sul terreno con indicazione della combinazione utilizzata
        If rel_cb_11b Then
            ' Unlike the bearing-capacity section, even the section title is placed inside this
            ' test. With rel_cb_11b set but every point on piles, this section writes nothing at
            ' all.
            If trov_pl_su_ter Then

                ' Section titles pass level 2, so they sit under the chapter title.
                Titolo = New MideVan.RelETitolo(" - Massime pressioni sul terreno.", 2, rl)
                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci("")


                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci("Elenco per ogni punto maglia dell' indice della stratigrafia, combinazione utilizzata, area ridotta, massimo valore di q applicata:")
                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci("")

                ' This is the pressure table with five columns: punto, ind., caso-, area and q
                ' app. Both header rows and both closing rows must keep five cells, or a span of
                ' 5.
                tab = New MideVan.RelETabella(rl)
                'Intestazione1
                riga = New MideVan.RelTabRiga(tab)
                ' Each header cell calls StileCrea before touching Stile. RigaInf = False removes
                ' the line under the first header row, so the two header rows read as one two-line
                ' heading on a gray background.
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("punto", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("ind.", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("caso-", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("area", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("q app", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                ' This second header row holds the units and sub-labels under the first row's
                ' titles.
                riga = New MideVan.RelTabRiga(tab)
                ' In the second header row RigaSup = False removes the top border of each cell.
                ' This completes the join with the first row above.
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("maglia", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("stratig.", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("sest.", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("ridotta [mq]", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                ' Units use the 8-point style so they fit under the column titles.
                cella.Inserisci("[daN/cmq]", str_stile_piccolo)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray

                'Dati
                For ind_pl = 0 To PL1_n_plinti - 1

                    ' A row is written only for square or rectangular footings whose pile count is
                    ' zero. The count comes from the array for that footing type, indexed through
                    ' PL1_puntat_plinto. Any other type, including nessuno, adds no row.
                    Select Case PL1_tipo_plinto(ind_pl)
                        Case tipo_plinto.quadrato
                            'verifica se il plinto è tipo plinto quadrato montato su pali
                            If PL10_quad_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                Continue For
                            End If
                        Case tipo_plinto.rettangolare
                            'verifica se il plinto è tipo plinto rettangolare montato su pali
                            If PL10_rett_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                Continue For
                            End If
                        Case Else
                            Continue For
                    End Select

                    ' Data cells do not call StileCrea, so they keep the table's default cell
                    ' style and only the text style is passed.
                    riga = New MideVan.RelTabRiga(tab)
                    cella = New MideVan.RelTabCella(riga)
                    ' Indices are stored from zero and shown from one.
                    cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)
                    cella = New MideVan.RelTabCella(riga)
                    ' PL1_puntat_stra holds the zero-based stratigraphy index of the point. A
                    ' stored 0 prints as 1.
                    cella.Inserisci((PL1_puntat_stra(ind_pl) + 1).ToString, str_stile)
                    cella = New MideVan.RelTabCella(riga)
                    ' The "caso-sest." pair is printed as two one-based indices joined by a dash.
                    cella.Inserisci((PL9_ver(ind_pl).pb_ic + 1).ToString & "-" & (PL9_ver(ind_pl).pb_is + 1).ToString, str_stile)
                    cella = New MideVan.RelTabCella(riga)
                    ' Sizes are divided by 100 and the area by 10000 to print them in m and m².
                    ' For example, pb_basr 150, pb_altr 200 and pb_Arid 30000 print as "1.50 ×
                    ' 2.00 = 3.0". The area printed is pb_Arid, not the product of the two sides
                    ' as rounded.
                    cella.Inserisci(String.Format("{0:N2} × {1:N2} = {2:N1}", PL9_ver(ind_pl).pb_basr / 100, PL9_ver(ind_pl).pb_altr / 100, PL9_ver(ind_pl).pb_Arid / 10000), str_stile)
                    cella = New MideVan.RelTabCella(riga)
                    ' The applied pressure is printed with one decimal, so 2.46 prints as "2.5".
                    cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).pb_q_app), str_stile)
                Next ind_pl

                ' The closing rows are a spacer row and a caption row. Each is a single cell
                ' spanning all five columns, with the bottom and side borders removed.
                riga = New MideVan.RelTabRiga(tab)
                ' The first closing row is an empty spacer cell that spans the full table width.
                ' Only its top border remains, and it closes the table above.
                cella = New MideVan.RelTabCella(riga)
                cella.IntervalloColonne = 5
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False
                riga = New MideVan.RelTabRiga(tab)
                ' The second closing row spans the same five columns and carries the table caption
                ' in the 8-point style.
                cella = New MideVan.RelTabCella(riga)
                cella.IntervalloColonne = 5
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False
                cella.Inserisci(" Massima pressione su area ridotta dei singoli punti maglia.", str_stile_piccolo)


            End If

        End If

        'sezione relativa alla capacità portante e scorrimento
        If rel_cb_11 Then

            ' The bearing-capacity title and blank paragraph are written whenever rel_cb_11 is
            ' set. The soil table is added only if some point sits on soil, and the pile table
            ' only if some point sits on piles.
            Titolo = New MideVan.RelETitolo(" - Capacità portante e scorrimento.", 2, rl)
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")
            ' The soil part of this section needs at least one point not on piles, as found by the
            ' scan before the sections.
            If trov_pl_su_ter Then
                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci("Elenco per ogni punto maglia dell' indice della stratigrafia, combinazione utilizzata, area effettiva ed area ridotta, q applicata, q limite in condizioni drenate, non drenate e fattore di sicurezza Cap.Portante; H applicata, H limite e fattore di sicurezza a Scorrimento:")
                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci("")

                ' Without rel_cb_13 this table has nine columns; with it, fourteen.
                tab = New MideVan.RelETabella(rl)
                'Intestazione1
                riga = New MideVan.RelTabRiga(tab)
                ' The first header row uses the same cell pattern as the pressure table:
                ' StileCrea, no bottom border, centred text and a gray fill.
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("punto", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("ind.", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("caso-", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("area", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                ' The two "area" columns are the effective and the reduced area. The second header
                ' row labels them "eff.[mq]" and "rid.[mq]".
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("area", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("q app", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                ' The drained and undrained limit pressures take the two columns after q app. The
                ' data rows fill them with either numbers or " - - -".
                cella.Inserisci("qlim dr", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("qlim non dr", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("FS", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray

                ' The sliding header cells are added only with rel_cb_13. The same flag gates the
                ' sliding data cells and the 14-column footer span, so all three must change
                ' together.
                If rel_cb_13 Then
                    ' These five header cells must stay in the same order as the five sliding
                    ' cells written in each data row.
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("*", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaInf = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("caso-", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaInf = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("H appl.", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaInf = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("H lim.", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaInf = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("FS", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaInf = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                End If

                ' The second header row carries the sub-labels and units. It uses RigaSup = False
                ' to join with the row above.
                riga = New MideVan.RelTabRiga(tab)
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("maglia", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("stratig.", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("sest.", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("eff.[mq]", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("rid.[mq]", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                ' The three pressure columns (q app, qlim dr, qlim non dr) share the daN/cmq unit,
                ' in the small style.
                cella.Inserisci("[daN/cmq]", str_stile_piccolo)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("[daN/cmq]", str_stile_piccolo)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("[daN/cmq]", str_stile_piccolo)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                ' The FS column has no unit, so its second header cell is empty but still styled.
                ' This keeps the gray band continuous across the header.
                cella.Inserisci("", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray

                If rel_cb_13 Then
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("*", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaSup = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                    cella = New MideVan.RelTabCella(riga)
                    ' Under the sliding "caso-" heading, "sest." completes the combination label,
                    ' as in the bearing-capacity columns.
                    cella.Inserisci("sest.", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaSup = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                    cella = New MideVan.RelTabCella(riga)
                    ' The applied and limit horizontal forces are labelled in daN. Unlike the
                    ' pressure units, these labels use the default text size.
                    cella.Inserisci("daN", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaSup = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("daN", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaSup = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                    cella = New MideVan.RelTabCella(riga)
                    ' The sliding FS column, like the bearing one, has an empty unit cell.
                    cella.Inserisci("", str_stile)
                    cella.StileCrea()
                    cella.Stile.RigaSup = False
                    cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cella.Stile.SfoColore = Color.LightGray
                End If


                ' The rows use the same selection as the pressure table: square or rectangular
                ' footings without piles only.
                For ind_pl = 0 To PL1_n_plinti - 1

                    Select Case PL1_tipo_plinto(ind_pl)
                        Case tipo_plinto.quadrato
                            'verifica se il plinto è tipo plinto quadrato montato su pali
                            If PL10_quad_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                Continue For
                            End If
                        Case tipo_plinto.rettangolare
                            'verifica se il plinto è tipo plinto rettangolare montato su pali
                            If PL10_rett_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                Continue For
                            End If
                        Case Else
                            Continue For
                    End Select

                    ' One data row is written per selected point, with nine or fourteen cells to
                    ' match the header.
                    riga = New MideVan.RelTabRiga(tab)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci((PL1_puntat_stra(ind_pl) + 1).ToString, str_stile)
                    cella = New MideVan.RelTabCella(riga)
                    ' The bearing-capacity check stores its own governing combination in cp_ic and
                    ' cp_is. It can differ from the pb_ combination shown in the pressure table.
                    cella.Inserisci((PL9_ver(ind_pl).cp_ic + 1).ToString & "-" & (PL9_ver(ind_pl).cp_is + 1).ToString, str_stile)
                    cella = New MideVan.RelTabCella(riga)
                    ' The areas are divided by 10000 to print them in m², so 25000 prints as 2.50.
                    cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).pm_Aeff_cp / 10000), str_stile)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).cp_Arid / 10000), str_stile)
                    cella = New MideVan.RelTabCella(riga)
                    ' q app here is cp_q_app, the value from the bearing-capacity check, and not
                    ' the pressure table's pb_q_app.
                    cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).cp_q_app), str_stile)
                    ' Every branch below adds exactly one cell for the drained limit and one for
                    ' the undrained limit. This keeps each data row at the header's column count.
                    ' When verification is forced, a limit whose flag is off shows " - - -"
                    ' instead of a number.
                    If Not PL11_CapPort_verForzate Then

                        ' Without forced verification, the drained limit is printed for every
                        ' point. The undrained limit is printed only where capor_VerCoe is True
                        ' for that point.
                        cella = New MideVan.RelTabCella(riga)
                        cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).cp_q_lim_d), str_stile)
                        cella = New MideVan.RelTabCella(riga)

                        ' capor_VerCoe is read per mesh point. So in the non-forced case, one
                        ' point can show an undrained limit while the next shows " - - -".
                        If capor_VerCoe(ind_pl) Then
                            cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).cp_q_lim_nd), str_stile)
                        Else
                            cella.Inserisci(" - - -", str_stile)
                        End If
                    Else
                        ' With forced verification, PL11_CapPort_verDren and
                        ' PL11_CapPort_verNonDren apply to every point alike, and capor_VerCoe is
                        ' not consulted.
                        If PL11_CapPort_verDren Then
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).cp_q_lim_d), str_stile)
                        Else
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(" - - -", str_stile)
                        End If

                        If PL11_CapPort_verNonDren Then
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).cp_q_lim_nd), str_stile)
                        Else
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(" - - -", str_stile)
                        End If

                    End If

                    cella = New MideVan.RelTabCella(riga)
                    ' A factor of safety below fs_ammi is printed red, otherwise green. With no
                    ' standard flag set, fs_ammi stays 0.0, so only a negative factor would turn
                    ' red.
                    If PL9_ver(ind_pl).cp_fs < fs_ammi Then
                        ' The comparison uses the unrounded value. A factor of 0.996 with fs_ammi
                        ' = 1.0 prints as "1.00" but in red.
                        cella.Inserisci(String.Format("{0:0.00}", PL9_ver(ind_pl).cp_fs), str_stile_ross)
                    Else
                        cella.Inserisci(String.Format("{0:0.00}", PL9_ver(ind_pl).cp_fs), str_stile_verd)
                    End If
                    ' The sliding block adds five cells per row, matching the five extra header
                    ' cells added under rel_cb_13.
                    If rel_cb_13 Then
                        cella = New MideVan.RelTabCella(riga)
                        ' The "*" column is a separator between the bearing-capacity block and the
                        ' sliding block.
                        cella.Inserisci(String.Format("*"), str_stile)
                        ' Only the separator cell calls StileCrea in the data rows, so that its
                        ' "*" is centred like the header.
                        cella.StileCrea()
                        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                        cella = New MideVan.RelTabCella(riga)
                        ' The sliding check has its own governing combination, sc_ic and sc_is,
                        ' printed one-based as in the other case columns.
                        cella.Inserisci((PL9_ver(ind_pl).sc_ic + 1).ToString & "-" & (PL9_ver(ind_pl).sc_is + 1).ToString, str_stile)
                        cella = New MideVan.RelTabCella(riga)
                        ' The horizontal forces are printed with one decimal, so 1234.56 prints as
                        ' "1234.6".
                        cella.Inserisci(String.Format("{0:0.0}", _
                                        PL9_ver(ind_pl).sc_Happ), str_stile)
                        cella = New MideVan.RelTabCella(riga)
                        cella.Inserisci(String.Format("{0:0.0}", _
                                        PL9_ver(ind_pl).sc_Hlim), str_stile)
                        cella = New MideVan.RelTabCella(riga)
                        ' Sliding is judged against fs_ammi_geo, and bearing capacity against
                        ' fs_ammi. Both are 1.0 under any standard flag.
                        If PL9_ver(ind_pl).sc_fs < fs_ammi_geo Then
                            ' With fs_ammi_geo = 1.0, a sliding factor of 0.80 prints "0.80" in
                            ' red and 1.00 prints in green, because the test is strictly less
                            ' than.
                            cella.Inserisci(String.Format("{0:0.00}", PL9_ver(ind_pl).sc_fs), str_stile_ross)
                        Else
                            cella.Inserisci(String.Format("{0:0.00}", PL9_ver(ind_pl).sc_fs), str_stile_verd)
                        End If
                    End If
                Next ind_pl

                ' The spanning footer cell must cover every column. There are 9 capacity columns,
                ' plus 5 sliding columns ("*", case, H appl., H lim., FS) when rel_cb_13 is set,
                ' for 14 in total.
                riga = New MideVan.RelTabRiga(tab)
                ' The spacer row takes the span chosen by rel_cb_13, so it matches the header
                ' width.
                cella = New MideVan.RelTabCella(riga)
                If rel_cb_13 Then
                    cella.IntervalloColonne = 14
                Else
                    cella.IntervalloColonne = 9
                End If
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False
                riga = New MideVan.RelTabRiga(tab)
                ' The caption row repeats the same span choice. Both rows must change together
                ' with the header column count.
                cella = New MideVan.RelTabCella(riga)
                If rel_cb_13 Then
                    cella.IntervalloColonne = 14
                Else
                    cella.IntervalloColonne = 9
                End If

                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False
                cella.Inserisci(" Capacità portante e scorrimento dei singoli punti maglia.", str_stile_piccolo)

            End If
            'Inserisco un paragrafo vuoto
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")

            'Ora inserisco la capacita' portante dei singoli pali per ogni punto maglia
            If trov_pl_su_pa Then

                ' The pile table needs at least one point reported on piles by PuntoMagliaSuPali.
                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci("")

                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci("Elenco per ogni punto maglia dell' indice della stratigrafia, palo analizzato, massima portata in compressione (Qtc), massima portata in trazione (Qtt), sforzo normale agente e fattore di sicurezza :")
                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci("")

                ' The pile table has eight columns: punto, ind., caso-, palo, Qtc, Qtt, N and FS.
                ' It is not affected by rel_cb_13.
                tab = New MideVan.RelETabella(rl)
                'Intestazione1
                riga = New MideVan.RelTabRiga(tab)
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("punto", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("ind.", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("caso-", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("palo", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("Qtc", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("Qtt", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("N", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("FS", str_stile)
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray

                ' The second header row carries "maglia", "stratig.", "sest.", "n°" and daN units,
                ' again with RigaSup = False.
                riga = New MideVan.RelTabRiga(tab)
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("maglia", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("stratig.", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("sest.", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("n°", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("[daN]", str_stile_piccolo)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("[daN]", str_stile_piccolo)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("[daN]", str_stile_piccolo)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray
                cella = New MideVan.RelTabCella(riga)
                ' The FS column in the pile table also gets an empty, gray unit cell.
                cella.Inserisci("", str_stile)
                cella.StileCrea()
                cella.Stile.RigaSup = False
                cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cella.Stile.SfoColore = Color.LightGray

                For ind_pl = 0 To PL1_n_plinti - 1

                    ' Only mesh points reported as on piles enter this table. Their rows come from
                    ' the pile count of the square or rectangular footing type.
                    If Not PuntoMagliaSuPali(ind_pl) Then
                        Continue For
                    End If

                    ' The pile count is read from the square or rectangular array, chosen by
                    ' footing type and indexed through PL1_puntat_plinto. A point on piles with
                    ' any other type adds no rows.
                    Select Case PL1_tipo_plinto(ind_pl)
                        Case tipo_plinto.quadrato

                            ' The loop runs once per pile of the footing. A count of zero adds no
                            ' rows for the point.
                            For num_pal = 0 To PL10_quad_num_paliplinto(PL1_puntat_plinto(ind_pl)) - 1

                                ' One row is added per pile. A square footing with 3 piles adds
                                ' rows for piles 1, 2 and 3.
                                riga = New MideVan.RelTabRiga(tab)

                                ' From the second pile onward, the point, stratigraphy and case
                                ' cells hold "//". This marks the row as belonging to the mesh
                                ' point above while keeping eight cells per row.
                                If num_pal > 0 Then
                                    ' For a point with 3 piles, the rows start "4, 2, 1-1, 1",
                                    ' "//, //, //, 2" and "//, //, //, 3".
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci("//", str_stile)
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci("//", str_stile)
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci("//", str_stile)
                                Else
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci((PL1_puntat_stra(ind_pl) + 1).ToString, str_stile)
                                    cella = New MideVan.RelTabCella(riga)
                                    ' The combination shown for a mesh point is taken from its
                                    ' first pile (num_pal = 0) only.
                                    cella.Inserisci((ris_cp_pal_ic(ind_pl, num_pal) + 1).ToString & "-" & (ris_cp_pal_is(ind_pl, num_pal) + 1).ToString, str_stile)
                                End If
                                cella = New MideVan.RelTabCella(riga)
                                ' The pile number is printed from one.
                                cella.Inserisci("" & (num_pal + 1).ToString, str_stile)
                                cella = New MideVan.RelTabCella(riga)
                                ' The compressive capacity is printed with no decimals, so 45678.4
                                ' prints as "45678".
                                cella.Inserisci(String.Format("{0:0}", ris_cp_pal_Qc(ind_pl, num_pal)), str_stile)
                                cella = New MideVan.RelTabCella(riga)
                                ' The tensile capacity is printed with its sign reversed.
                                cella.Inserisci(String.Format("{0:0.0}", -ris_cp_pal_Qt(ind_pl, num_pal)), str_stile)
                                cella = New MideVan.RelTabCella(riga)
                                ' N is printed as stored, with one decimal.
                                cella.Inserisci(String.Format("{0:0.0}", ris_cp_pal_N(ind_pl, num_pal)), str_stile)
                                cella = New MideVan.RelTabCella(riga)
                                ' The pile factor of safety is compared with a fixed 1.0, not with
                                ' fs_ammi.
                                If ris_cp_pal_Fs(ind_pl, num_pal) < 1.0 Then
                                    ' A pile factor of 0.995 prints as "1.00" in red, because the
                                    ' test uses the unrounded value.
                                    cella.Inserisci(String.Format("{0:0.00}", ris_cp_pal_Fs(ind_pl, num_pal)), str_stile_ross)
                                Else
                                    cella.Inserisci(String.Format("{0:0.00}", ris_cp_pal_Fs(ind_pl, num_pal)), str_stile_verd)
                                End If

                            Next num_pal

                        Case tipo_plinto.rettangolare

                            ' This rectangular branch repeats the square branch cell for cell.
                            ' Only the pile-count array differs, so any change to one branch must
                            ' be made in the other.
                            For num_pal = 0 To PL10_rett_num_paliplinto(PL1_puntat_plinto(ind_pl)) - 1

                                riga = New MideVan.RelTabRiga(tab)

                                ' Continuation rows use the same "//" markers as in the square
                                ' branch.
                                If num_pal > 0 Then
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci("//", str_stile)
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci("//", str_stile)
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci("//", str_stile)
                                Else
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci((PL1_puntat_stra(ind_pl) + 1).ToString, str_stile)
                                    cella = New MideVan.RelTabCella(riga)
                                    cella.Inserisci((ris_cp_pal_ic(ind_pl, num_pal) + 1).ToString & "-" & (ris_cp_pal_is(ind_pl, num_pal) + 1).ToString, str_stile)
                                End If
                                cella = New MideVan.RelTabCella(riga)
                                cella.Inserisci("" & (num_pal + 1).ToString, str_stile)
                                cella = New MideVan.RelTabCella(riga)
                                cella.Inserisci(String.Format("{0:0}", ris_cp_pal_Qc(ind_pl, num_pal)), str_stile)
                                cella = New MideVan.RelTabCella(riga)
                                cella.Inserisci(String.Format("{0:0.0}", -ris_cp_pal_Qt(ind_pl, num_pal)), str_stile)
                                cella = New MideVan.RelTabCella(riga)
                                cella.Inserisci(String.Format("{0:0.0}", ris_cp_pal_N(ind_pl, num_pal)), str_stile)
                                cella = New MideVan.RelTabCella(riga)
                                ' This uses the same fixed 1.0 threshold as the square branch.
                                If ris_cp_pal_Fs(ind_pl, num_pal) < 1.0 Then
                                    cella.Inserisci(String.Format("{0:0.00}", ris_cp_pal_Fs(ind_pl, num_pal)), str_stile_ross)
                                Else
                                    cella.Inserisci(String.Format("{0:0.00}", ris_cp_pal_Fs(ind_pl, num_pal)), str_stile_verd)
                                End If
                            Next num_pal

                        Case Else
                            ' Footing types other than square and rectangular contribute nothing
                            ' to the pile table.
                            Continue For

                    End Select


                Next ind_pl

                ' The footer spans the eight pile-table columns: punto, ind., caso-, palo, Qtc,
                ' Qtt, N and FS.
                riga = New MideVan.RelTabRiga(tab)
                ' Both closing rows span 8 columns, the full pile-table width.
                cella = New MideVan.RelTabCella(riga)
                cella.IntervalloColonne = 8
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False
                riga = New MideVan.RelTabRiga(tab)
                cella = New MideVan.RelTabCella(riga)
                cella.IntervalloColonne = 8
                cella.StileCrea()
                cella.Stile.RigaInf = False
                cella.Stile.RigaDes = False
                cella.Stile.RigaSin = False
                cella.Inserisci(" Capacità portante dei singoli pali per ogni punto maglia.", str_stile_piccolo)
                ' This blank paragraph is written only when the pile table was.
                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci("")

            End If

        End If

        'sezione relativa al cedimento
        If rel_cb_12 Then

            ' The settlement section does not depend on the soil/pile scans. Its title and
            ' introduction are written whenever rel_cb_12 is set.
            Titolo = New MideVan.RelETitolo(" - Cedimenti.", 2, rl)
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")

            ' The SPT interpolation notice is printed at most once, as soon as any mesh point
            ' reports ced_interp.
            For ind_pl = 0 To PL1_n_plinti - 1
                ' The notice goes before the list paragraph, so it appears between the section
                ' title and the table introduction.
                If PL9_ver(ind_pl).ced_interp Then
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci("")
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci("E' stato necessario al fine del calcolo dei cedimenti l'utilizzo della interpolazione dei dati della prova SPT.")
                    par = New MideVan.RelEParagrafo(rl)
                    par.Inserisci("")
                    Exit For
                End If
            Next ind_pl

            ' ced_tclt is inserted by ToString, with no format, directly before "anni".
            par = New MideVan.RelEParagrafo(rl)
            ' The long-term time is read from the first mesh point only and printed for all
            ' points. PL9_ver must have at least one entry here.
            par.Inserisci("Elenco per ogni punto maglia delle dimensioni della base ridotta e dei cedimenti a breve termine (b.t.) ed a lungo termine (l.t.) per un tempo di " & PL9_ver(0).ced_tclt.ToString & "anni :")
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")

            ' PL11_ozpC_maxCed is concatenated as it is, in cm, the same unit used by the
            ' settlement columns.
            par = New MideVan.RelEParagrafo(rl)
            ' The imposed maximum is printed above the table because it is the threshold used for
            ' the violet values in both settlement columns.
            par.Inserisci("(Massimo cedimento imposto = " & PL11_ozpC_maxCed & " cm)")
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")

            ' The settlement table has four columns: punto, area equivalente, short-term and
            ' long-term settlement. All its units are cm.
            tab = New MideVan.RelETabella(rl)
            'Intestazione1
            riga = New MideVan.RelTabRiga(tab)
            ' The first header row follows the same styling pattern as the other tables.
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("punto", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("area equivalente", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("ced. breve term.", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("ced. lungo term.", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            ' The second header row labels three columns in cm, in the small style.
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("maglia", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[cm]", str_stile_piccolo)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[cm]", str_stile_piccolo)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[cm]", str_stile_piccolo)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            'Dati
            For ind_pl = 0 To PL1_n_plinti - 1

                ' Settlement rows use the same filter as the pressure and bearing tables: square
                ' or rectangular footings with no piles.
                Select Case PL1_tipo_plinto(ind_pl)
                    Case tipo_plinto.quadrato
                        'verifica se il plinto è tipo quadrato montato su pali
                        If PL10_quad_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                            Continue For
                        End If
                    Case tipo_plinto.rettangolare
                        'verifica se il plinto è tipo rettangolare montato su pali
                        If PL10_rett_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                            Continue For
                        End If
                    Case Else
                        Continue For
                End Select

                riga = New MideVan.RelTabRiga(tab)
                cella = New MideVan.RelTabCella(riga)
                ' This point-number cell uses the Inserisci overload without a text style.
                cella.Inserisci((ind_pl + 1).ToString)
                cella = New MideVan.RelTabCella(riga)
                ' The base dimensions are printed as stored, without the division by 100 used in
                ' the pressure table. 180 and 240 print as "180.0 × 240.0".
                cella.Inserisci(String.Format("{0:0.0} × {1:0.0}", PL9_ver(ind_pl).ced_bas, PL9_ver(ind_pl).ced_lun), str_stile)

                cella = New MideVan.RelTabCella(riga)
                ' An infinite short-term or long-term settlement marks the point as not
                ' computable, and both columns then show "non calcolabile". Otherwise a settlement
                ' above PL11_ozpC_maxCed is printed in the violet style.
                If (PL9_ver(ind_pl).ced_cedim = Double.PositiveInfinity) Or (PL9_ver(ind_pl).ced_cedimlt = Double.PositiveInfinity) Then
                    cella.Inserisci(String.Format("non calcolabile"), str_stile_corsivo)
                ElseIf PL9_ver(ind_pl).ced_cedim > PL11_ozpC_maxCed Then
                    ' With PL11_ozpC_maxCed = 2.5, a settlement of 2.51 prints as "2.5" in violet.
                    ' A settlement of exactly 2.5 prints in the default style, because the test is
                    ' strictly greater.
                    cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).ced_cedim, PL9_ver(ind_pl).ced_lun), str_stile_corsivo)
                Else
                    cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).ced_cedim), str_stile)
                End If

                ' The long-term cell repeats the same infinity test as the short-term cell, so the
                ' two columns always agree on "non calcolabile".
                cella = New MideVan.RelTabCella(riga)
                If (PL9_ver(ind_pl).ced_cedim = Double.PositiveInfinity) Or (PL9_ver(ind_pl).ced_cedimlt = Double.PositiveInfinity) Then
                    cella.Inserisci(String.Format("non calcolabile"), str_stile_corsivo)
                ElseIf PL9_ver(ind_pl).ced_cedimlt > PL11_ozpC_maxCed Then
                    cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).ced_cedimlt, PL9_ver(ind_pl).ced_lun), str_stile_corsivo)
                Else
                    ' The long-term value follows the same threshold rule as the short-term value,
                    ' checked separately. So one column can be violet while the other is not.
                    cella.Inserisci(String.Format("{0:0.0}", PL9_ver(ind_pl).ced_cedimlt), str_stile)
                End If

            Next ind_pl

            riga = New MideVan.RelTabRiga(tab)
            ' The spacer row closes the four-column table.
            cella = New MideVan.RelTabCella(riga)
            ' The footer spans the four settlement columns.
            cella.IntervalloColonne = 4
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 4

            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            cella.Inserisci(" Cedimenti su ogni punto maglia.", str_stile_piccolo)

            'Inserisco un altro paragrafo vuoto
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")

        End If

        'sezione relativa alle tensioni sul magrone
        If rel_cb_14 Then

            ' The blinding-layer section writes its title, limit line and table whenever rel_cb_14
            ' is set.
            Titolo = New MideVan.RelETitolo(" - Tensioni sul magrone.", 2, rl)
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")

            par = New MideVan.RelEParagrafo(rl)
            ' The limit is printed as entered, so the reader can compare it with the Sigma column.
            par.Inserisci("(Massima Sigma agente impostata = " & PL11_ozpC_maxSig_mgr & " daN/cm2)")
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")

            ' The blinding table has four columns: punto, vertice, Sigma and caso-. It lists one
            ' row per footing vertex.
            tab = New MideVan.RelETabella(rl)
            'Intestazione1
            riga = New MideVan.RelTabRiga(tab)
            ' The header rows follow the same two-row pattern, and units stay in the small style.
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("punto", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("vertice", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("Sigma", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("caso-", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            ' The second header row gives "(x,y)" for the vertex and "sest." to complete the
            ' combination label.
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("maglia", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("(x,y)", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN/cm2]", str_stile_piccolo)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("sest.", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray


            'Dati
            For ind_pl = 0 To PL1_n_plinti - 1

                ' Points with no footing are skipped before the vertex loop, so pm_vp is never
                ' read for them.
                If PL1_tipo_plinto(ind_pl) = tipo_plinto.nessuno Then
                    Continue For
                End If
                ' There is one row per vertex in pm_vp. con_pl_sig must have at least as many
                ' entries as pm_vp has vertices.
                For ind_ver = 0 To PL9_ver(ind_pl).pm_vp.Length - 1
                    ' The footing type and pile count are tested again for every vertex, inside
                    ' the vertex loop.
                    Select Case PL1_tipo_plinto(ind_pl)
                        Case tipo_plinto.quadrato
                            'verifica se il plinto è tipo quadrato montato su pali
                            If PL10_quad_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                ' Continue For here applies to the innermost loop, the vertex
                                ' loop, not to the mesh-point loop. A footing on piles therefore
                                ' skips every vertex and adds no rows, and the outer loop then
                                ' moves on to the next point.
                                Continue For
                            End If

                            riga = New MideVan.RelTabRiga(tab)
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' Coordinates are rounded to whole numbers with no group separators,
                            ' so 123.6 prints as "124".
                            cella.Inserisci(String.Format("{0:0} ; {1:0}", PL9_ver(ind_pl).pm_vp(ind_ver).x, PL9_ver(ind_pl).pm_vp(ind_ver).y), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' Here the violet style goes to values below the limit. With a limit
                            ' of 2.0, a sigma of 1.5 prints "1.50" in violet, and 2.0 or more
                            ' prints in the default style.
                            If PL9_ver(ind_pl).con_pl_sig(ind_ver) < PL11_ozpC_maxSig_mgr Then
                                cella.Inserisci(String.Format("{0:0.00}", PL9_ver(ind_pl).con_pl_sig(ind_ver)), str_stile_corsivo)
                            Else
                                cella.Inserisci(String.Format("{0:0.00}", PL9_ver(ind_pl).con_pl_sig(ind_ver)), str_stile)
                            End If
                            cella = New MideVan.RelTabCella(riga)
                            ' The combination is stored per mesh point, so every vertex row of a
                            ' point shows the same case.
                            cella.Inserisci(String.Format("{0} - {1}", PL9_ver(ind_pl).con_pl_ic + 1, PL9_ver(ind_pl).con_pl_is + 1), str_stile)
                        Case tipo_plinto.rettangolare
                            'verifica se il plinto è tipo rettangolare montato su pali
                            If PL10_rett_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                ' Continue For acts on the vertex loop here too, so rectangular
                                ' footings on piles produce no vertex rows.
                                Continue For
                            End If

                            ' This rectangular branch writes the same four cells as the square
                            ' branch and must be kept in step with it.
                            riga = New MideVan.RelTabRiga(tab)
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(String.Format("{0:0} ; {1:0}", PL9_ver(ind_pl).pm_vp(ind_ver).x, PL9_ver(ind_pl).pm_vp(ind_ver).y), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' The threshold rule is the same as for square footings.
                            If PL9_ver(ind_pl).con_pl_sig(ind_ver) < PL11_ozpC_maxSig_mgr Then
                                cella.Inserisci(String.Format("{0:0.00}", PL9_ver(ind_pl).con_pl_sig(ind_ver)), str_stile_corsivo)
                            Else
                                cella.Inserisci(String.Format("{0:0.00}", PL9_ver(ind_pl).con_pl_sig(ind_ver)), str_stile)
                            End If
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(String.Format("{0} - {1}", PL9_ver(ind_pl).con_pl_ic + 1, PL9_ver(ind_pl).con_pl_is + 1), str_stile)
                        Case Else
                            ' In this position Continue For also acts on the vertex loop, so other
                            ' footing types add no rows.
                            Continue For

                    End Select
                Next ind_ver
            Next ind_pl


            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            ' The footer spans the four blinding-stress columns: punto, vertice, Sigma and caso-.
            cella.IntervalloColonne = 4
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 4

            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            ' The caption is written in the small style below the spacer row.
            cella.Inserisci(" Tensioni agenti nei vertici.", str_stile_piccolo)

            'Inserisco un altro paragrafo vuoto
            par = New MideVan.RelEParagrafo(rl)
            ' A blank paragraph follows the blinding caption before any later section.
            par.Inserisci("")
        End If

        'sezione relativa alle tensioni sul terreno
        If rel_cb_15 Then

            ' The soil-stress section can write two tables. The second is added only when GEO
            ' combinations exist.
            Titolo = New MideVan.RelETitolo(" - Tensioni sul terreno.", 2, rl)
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")
            par = New MideVan.RelEParagrafo(rl)
            ' The doubled quotes print a literal pair of quotes around the option name.
            par.Inserisci("I valori ora riportati sono riferiti ai vertici del magrone : - vertici del perimetro punzonato (se impostato magrone normale), - area reale (se selezionato ""super magrone"" relegandone all'apposito paragrafo la verifica flessionale).")
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")

            par = New MideVan.RelEParagrafo(rl)
            ' The elastic-soil note and the limit line are written as separate paragraphs, so each
            ' sits on its own line.
            par.Inserisci("(calcolate nell'ipotesi di suolo elastico)")

            par = New MideVan.RelEParagrafo(rl)
            ' PL11_ozpC_maxSig_ter is the limit used for the violet values in both soil tables.
            par.Inserisci("(Massima Sigma agente impostata = " & PL11_ozpC_maxSig_ter & " daN/cm2)")
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")

            ' Two blank paragraphs in a row separate the limit line from the table.
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci("")
            ' The soil table has five columns: punto, vertice, Sigma, caso- and tipo.
            tab = New MideVan.RelETabella(rl)
            'Intestazione1
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("punto", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("vertice", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("Sigma", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("caso-", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            ' The "tipo" column has "caso" under it in the second header row. It shows the kind of
            ' the governing combination.
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("tipo", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray


            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("maglia", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("(x,y)", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN/cm2]", str_stile_piccolo)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("sest.", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            ' "caso" completes the two-row label for the combination-type column.
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("caso", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray


            'Dati
            For ind_pl = 0 To PL1_n_plinti - 1

                ' Points with no footing are skipped before pm_vp_magr is read.
                If PL1_tipo_plinto(ind_pl) = tipo_plinto.nessuno Then
                    Continue For
                End If
                ' The soil-stress rows follow the blinding-layer vertices in pm_vp_magr.
                ' con_pl_sig_magr must have at least as many entries as pm_vp_magr.
                For ind_ver = 0 To PL9_ver(ind_pl).pm_vp_magr.Length - 1

                    ' The type test sits inside the vertex loop, as in the blinding table.
                    Select Case PL1_tipo_plinto(ind_pl)
                        Case tipo_plinto.quadrato
                            'verifica se il plinto è tipo quadrato montato su pali
                            If PL10_quad_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                ' This Continue For also targets the vertex loop, so a footing on
                                ' piles gets no rows in the soil-stress table while the check is
                                ' repeated for each of its vertices.
                                Continue For
                            End If

                            riga = New MideVan.RelTabRiga(tab)
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' N0 rounds the coordinates to whole numbers and adds the current
                            ' culture's group separators. The blinding table uses "0" instead,
                            ' which has no separators.
                            cella.Inserisci(String.Format("{0:N0} ; {1:N0}", PL9_ver(ind_pl).pm_vp_magr(ind_ver).x, PL9_ver(ind_pl).pm_vp_magr(ind_ver).y), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' Below the soil limit the value is violet. With a limit of 2.0, 1.5
                            ' prints "1.50" in violet, and 2.0 prints in the default style.
                            If PL9_ver(ind_pl).con_pl_sig_magr(ind_ver) < PL11_ozpC_maxSig_ter Then
                                cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).con_pl_sig_magr(ind_ver)), str_stile_corsivo)
                            Else
                                cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).con_pl_sig_magr(ind_ver)), str_stile)
                            End If

                            cella = New MideVan.RelTabCella(riga)
                            ' One combination is stored per point for the soil stresses, so every
                            ' vertex row of a point repeats it.
                            cella.Inserisci(String.Format("{0} - {1}", PL9_ver(ind_pl).con_pl_ic_magr + 1, PL9_ver(ind_pl).con_pl_is_magr + 1), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' The type column shows the type of the governing load combination,
                            ' looked up by the combination index in PL2_cascar_tipo.
                            cella.Inserisci(String.Format("{0}", PL2_cascar_tipo(PL9_ver(ind_pl).con_pl_ic_magr)), str_stile)

                        Case tipo_plinto.rettangolare
                            'verifica se il plinto è tipo rettangolare montato su pali
                            If PL10_rett_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                ' Continue For skips the current vertex only, so the pile check
                                ' runs again for every vertex of a rectangular footing on piles.
                                Continue For
                            End If

                            ' The rectangular branch writes the same five cells as the square
                            ' branch.
                            riga = New MideVan.RelTabRiga(tab)
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(String.Format("{0:N0} ; {1:N0}", PL9_ver(ind_pl).pm_vp_magr(ind_ver).x, PL9_ver(ind_pl).pm_vp_magr(ind_ver).y), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            If PL9_ver(ind_pl).con_pl_sig_magr(ind_ver) < PL11_ozpC_maxSig_ter Then
                                cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).con_pl_sig_magr(ind_ver)), str_stile_corsivo)
                            Else
                                cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).con_pl_sig_magr(ind_ver)), str_stile)
                            End If

                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(String.Format("{0} - {1}", PL9_ver(ind_pl).con_pl_ic_magr + 1, PL9_ver(ind_pl).con_pl_is_magr + 1), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' con_pl_ic_magr must be a valid index into PL2_cascar_tipo, between 0
                            ' and PL2_cascar_num - 1.
                            cella.Inserisci(String.Format("{0}", PL2_cascar_tipo(PL9_ver(ind_pl).con_pl_ic_magr)), str_stile)
                        Case Else
                            ' Other footing types add no soil-stress rows.
                            Continue For

                    End Select
                Next ind_ver
            Next ind_pl

            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            ' The footer spans the five soil-stress columns, including the combination type.
            cella.IntervalloColonne = 5
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 5
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            ' The caption text is shared with the GEO table below, so the two tables carry the
            ' same caption.
            cella.Inserisci(" Tensioni agenti nei vertici del magrone", str_stile_piccolo)

            'Inserisco un altro paragrafo vuoto
            par = New MideVan.RelEParagrafo(rl)
            ' This blank paragraph comes before any GEO check, so it is present even when the GEO
            ' table is left out.
            par.Inserisci("")

            'Verifica se esistono casi geo da analizzare
            If PL5_DM_ok And PL4_DM_TA_ok Then
                ' This is the last section, so exiting here leaves out only the GEO scan and the
                ' GEO table.
                Exit Sub
            End If
            ' The flag stays False when PL2_cascar_num is 0, because the scan loop then never
            ' runs.
            Dim esistonoSLUGeo As Boolean = False
            ' This scans the load combinations for at least one of a GEO kind under the active
            ' standard flag and stops at the first match. Under PL5_DM_ok only Rara cases count,
            ' and only when PL4_DM_SLU_ok is set. EC accepts three GEO kinds. NTC accepts only
            ' SLU_GEO.
            For ind_cas = 0 To PL2_cascar_num - 1
                ' The standard flags are checked in the order DM, EC, NTC. With PL5_DM_ok set, the
                ' EC and NTC kinds are never looked at.
                If PL5_DM_ok Then
                    If PL4_DM_SLU_ok Then
                        If PL2_cascar_tipo(ind_cas) = tipo_cas.Rara Then
                            esistonoSLUGeo = True
                            Exit For
                        End If
                    End If
                ElseIf PL5_EC_ok Then
                    ' With the EC flag, any of SLU_GEO, SLU_TU_GeoA1 or SLU_TU_GeoA2 is enough to
                    ' write the GEO table.
                    If PL2_cascar_tipo(ind_cas) = tipo_cas.SLU_GEO Or PL2_cascar_tipo(ind_cas) = tipo_cas.SLU_TU_GeoA1 Or PL2_cascar_tipo(ind_cas) = tipo_cas.SLU_TU_GeoA2 Then
                        esistonoSLUGeo = True
                        Exit For
                    End If
                ElseIf PL5_NTC_ok Then
                    ' With the NTC flag, only SLU_GEO counts. A set of SLU_TU_GeoA1 cases alone
                    ' leaves the GEO table out.
                    If PL2_cascar_tipo(ind_cas) = tipo_cas.SLU_GEO Then
                        esistonoSLUGeo = True
                        Exit For
                    End If
                End If
            Next
            ' If no GEO combination exists, the second soil table is left out entirely, including
            ' its header.
            If Not esistonoSLUGeo Then Exit Sub


            ' This table has the same layout as the first soil-stress table but reads the _geo
            ' arrays. Those arrays hold the stresses and the governing combination found among the
            ' GEO cases.
            tab = New MideVan.RelETabella(rl)
            'Intestazione1
            riga = New MideVan.RelTabRiga(tab)
            ' This table has no title or introduction paragraph of its own. It follows the first
            ' soil table directly, with the same two header rows.
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("punto", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("vertice", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("Sigma", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("caso-", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("tipo", str_stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray


            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("maglia", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("(x,y)", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN/cm2]", str_stile_piccolo)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("sest.", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("caso", str_stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray


            'Dati
            For ind_pl = 0 To PL1_n_plinti - 1

                ' Points with no footing are skipped before the GEO vertex loop reads pm_vp_magr.
                If PL1_tipo_plinto(ind_pl) = tipo_plinto.nessuno Then
                    Continue For
                End If
                ' The number of rows per point comes from pm_vp_magr, the same vertex list as the
                ' first soil table. con_pl_sig_magr_geo must therefore have at least that many
                ' entries.
                For ind_ver = 0 To PL9_ver(ind_pl).pm_vp_magr.Length - 1


                    Select Case PL1_tipo_plinto(ind_pl)
                        Case tipo_plinto.quadrato
                            'verifica se il plinto è tipo quadrato montato su pali
                            If PL10_quad_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                ' As in the first soil table, this Continue For skips only the
                                ' current vertex, so footings on piles add no rows to the GEO
                                ' table.
                                Continue For
                            End If

                            riga = New MideVan.RelTabRiga(tab)
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(String.Format("{0:N0} ; {1:N0}", PL9_ver(ind_pl).pm_vp_magr(ind_ver).x, PL9_ver(ind_pl).pm_vp_magr(ind_ver).y), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' The GEO stresses are judged against the same PL11_ozpC_maxSig_ter as
                            ' the first table, with the same rule: below the limit is violet.
                            If PL9_ver(ind_pl).con_pl_sig_magr_geo(ind_ver) < PL11_ozpC_maxSig_ter Then
                                cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).con_pl_sig_magr_geo(ind_ver)), str_stile_corsivo)
                            Else
                                cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).con_pl_sig_magr_geo(ind_ver)), str_stile)
                            End If

                            cella = New MideVan.RelTabCella(riga)
                            ' The GEO table shows its own governing combination per point, from
                            ' con_pl_ic_magr_geo and con_pl_is_magr_geo.
                            cella.Inserisci(String.Format("{0} - {1}", PL9_ver(ind_pl).con_pl_ic_magr_geo + 1, PL9_ver(ind_pl).con_pl_is_magr_geo + 1), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' The type is looked up from the GEO governing combination, not from
                            ' the combination of the first table.
                            cella.Inserisci(String.Format("{0}", PL2_cascar_tipo(PL9_ver(ind_pl).con_pl_ic_magr_geo)), str_stile)

                        Case tipo_plinto.rettangolare
                            'verifica se il plinto è tipo rettangolare montato su pali
                            If PL10_rett_num_paliplinto(PL1_puntat_plinto(ind_pl)) > 0 Then
                                ' Continue For skips the current vertex only. The same rule
                                ' applies to rectangular footings in the GEO table.
                                Continue For
                            End If

                            ' The rectangular branch writes the same five cells as the square
                            ' branch and must change with it.
                            riga = New MideVan.RelTabRiga(tab)
                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci("" & (ind_pl + 1).ToString, str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(String.Format("{0:N0} ; {1:N0}", PL9_ver(ind_pl).pm_vp_magr(ind_ver).x, PL9_ver(ind_pl).pm_vp_magr(ind_ver).y), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            If PL9_ver(ind_pl).con_pl_sig_magr_geo(ind_ver) < PL11_ozpC_maxSig_ter Then
                                cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).con_pl_sig_magr_geo(ind_ver)), str_stile_corsivo)
                            Else
                                cella.Inserisci(String.Format("{0:N2}", PL9_ver(ind_pl).con_pl_sig_magr_geo(ind_ver)), str_stile)
                            End If

                            cella = New MideVan.RelTabCella(riga)
                            cella.Inserisci(String.Format("{0} - {1}", PL9_ver(ind_pl).con_pl_ic_magr_geo + 1, PL9_ver(ind_pl).con_pl_is_magr_geo + 1), str_stile)

                            cella = New MideVan.RelTabCella(riga)
                            ' con_pl_ic_magr_geo must also be a valid index into PL2_cascar_tipo.
                            cella.Inserisci(String.Format("{0}", PL2_cascar_tipo(PL9_ver(ind_pl).con_pl_ic_magr_geo)), str_stile)
                        Case Else
                            Continue For

                    End Select
                Next ind_ver
            Next ind_pl

            ' The closing rows span five columns, matching the GEO table's header.
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 5
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 5
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            cella.Inserisci(" Tensioni agenti nei vertici del magrone", str_stile_piccolo)

            'Inserisco un altro paragrafo vuoto
            par = New MideVan.RelEParagrafo(rl)
            ' The final blank paragraph ends the chapter after the GEO table.
            par.Inserisci("")
        End If

    End Sub

#End Region 'Capitolo_7

End Module

Partial Module ModuloRelazione

    '''<summary>
    '''Sezione di relazione
    '''</summary>
    Public Sub Cap8_2(rl As MideVan.RelRelazione)

        'def stili relativi alle sollecitazioni massime e minime
        Dim stl_norm_max, stl_mtmax, stl_tgmax, stl_std_numeri As MideVan.RelStileTes
        ' Three of these styles are passed to many `Inserisci` calls across all three blocks.
        ' `stl_std_numeri` takes the unit rows, the table captions and the merged-entry labels of
        ' the per-type summary. The other styles are for ordinary values and headings.
        stl_std_numeri = New MideVan.RelStileTes()
        ' The smaller text is used for unit rows and table captions.
        stl_std_numeri.CarAltezza = 8
        ' No property of `stl_norm_max` is set anywhere in this method, so it keeps whatever the
        ' `RelStileTes` constructor gives it. It is the plain style for headings and values. The
        ' fallback branch of every highlight test uses it, so a cell that is not an extreme looks
        ' like any other data cell.
        stl_norm_max = New MideVan.RelStileTes()
        stl_mtmax = New MideVan.RelStileTes()
        stl_mtmax.CarColore = Color.Red
        stl_tgmax = New MideVan.RelStileTes()
        stl_tgmax.CarColore = Color.Green

        ' `i` and `j` are reused throughout the method. `j` is a pile-type index here, a sextet
        ' index in the detail table, and a vertex index in the vertex table. Each loop sets it
        ' again before use.
        Dim i, j, lib_pal_circ As Integer
        lib_pal_circ = 0    'conta i tipi di palo circolari di libreria

        ' Counts (pile type, footing) pairs where a circular pile type is used on the footing.
        ' Only whether the count is zero matters. With no such pair the whole section returns
        ' here, including the displacement tables controlled by `rel_cb_22`.
        For j = 0 To PL10_pal_num - 1
            ' The outer loop walks pile types and the inner loop walks footings.
            ' `TipoPaloUtilizzatoSuTipoPlinto` therefore runs `PL10_pal_num * PL1_n_plinti` times;
            ' for example, 3 types and 20 footings give 60 calls. The loops do not stop at the
            ' first hit. If either count is zero the body never runs, `lib_pal_circ` stays 0 and
            ' the method leaves at the test below.
            For i = 0 To PL1_n_plinti - 1
                ' Each footing reaches the check only through its type and its pointer into the
                ' per-type tables, together with the circular pile kind and the pile-type index
                ' `j`. Two footings with the same type and pointer therefore give the same answer
                ' for the same `j`, and each hit adds one to the count.
                If TipoPaloUtilizzatoSuTipoPlinto(PL1_tipo_plinto(i), PL1_puntat_plinto(i), tipo_pali.circolare, j) Then
                    lib_pal_circ = lib_pal_circ + 1             'conta i tipi di palo 
                End If
            Next
        Next
        ' This check runs before any paragraph is written, so a job without circular piles adds
        ' nothing to the report.
        If lib_pal_circ <= 0 Then Exit Sub          'non ci sono pali nella libreria

        'sollecitazioni riassuntive in testa ai pali
        Dim sg_1_pl, sg_2_pl As Integer
        ' Hold the rounded max and min of the current cell. Both are overwritten for every
        ' quantity, so they carry nothing from one column to the next.
        Dim quad_r1, quad_s2, rett_s1, rett_r2 As Double

        ' These element variables are reused for every paragraph, table, row and cell below. Each
        ' element gets its parent (`rl`, a table or a row) as its only constructor argument, and
        ' no separate add call follows anywhere in this method. The order of the `New` calls is
        ' therefore the only order the method gives its elements, so moving a `New` moves the
        ' element.
        Dim par_sol_pal As MideVan.RelEParagrafo
        Dim tab_plt As MideVan.RelETabella
        Dim r1_rg As MideVan.RelTabRiga
        Dim r1_cl As MideVan.RelTabCella
        Dim tit As MideVan.RelETitolo

        ' Two empty paragraphs put vertical space before the first title.
        par_sol_pal = New MideVan.RelEParagrafo(rl)
        par_sol_pal.Inserisci(" ")

        par_sol_pal = New MideVan.RelEParagrafo(rl)
        par_sol_pal.Inserisci(" ")

        ' Each of `rel_cb_20`, `rel_cb_21` and `rel_cb_22` turns on one independent block. Any
        ' combination may be on.
        If rel_cb_20 Then
            ' Declared inside the `rel_cb_20` block, so this style exists only for the two tables
            ' this block builds. The `rel_cb_21` block marks its extremes with its own `stl_max`
            ' and `stl_min` instead.
            Dim stl_pal As MideVan.RelStileTes
            stl_pal = New MideVan.RelStileTes()
            ' Bold green marks, in the detail table, the single cell where a pile type reaches its
            ' maximum.
            stl_pal.CarColore = Color.Green
            stl_pal.Grassetto = True

            'titolo tabella delle sollecitazioni in testa ai pali
            tit = New MideVan.RelETitolo("- Sollecitazioni in Testa ai Pali.", 2, rl)

            ' Paragraphs holding a single space are how this method spaces out titles, text and
            ' tables. They have no other content.
            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            ' The sentence says the load split among the piles assumes a rigid, non-deforming cap.
            ' The values printed below are read from `PL9_ver` as they are and are not recomputed
            ' here.
            par_sol_pal.Inserisci("Vengono riportate le sollecitazioni calcolate sulla testa dei pali di ogni singolo plinto. La distribuzione è stata calcolata nell'ipotesi di piastra rigida indeformabile.")

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            ' First table. It has seven columns and one row per pile of each square or rectangular
            ' footing. Each force cell holds the max and min of one quantity, with the case and
            ' sextet of each. The table ends with a spacer row and a caption row whose span of 7
            ' must match this column count.
            tab_plt = New MideVan.RelETabella(rl)

            ' Each heading is split over two rows. The first row has no lower border and the
            ' second no upper border, so the pair reads as one cell. Both rows must keep the same
            ' number of cells as the data rows.
            r1_rg = New MideVan.RelTabRiga(tab_plt)

            ' Column 1 of 7. Each header cell follows the same pattern: text, `StileCrea`, then
            ' border flag, alignment and grey fill. Every cell in this method that touches `Stile`
            ' calls `StileCrea` first, so keep that order when adding a cell.
            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("punto", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            ' Column 2. The data cells under it show the pile number within the footing and the
            ' pile type, under the unit label "n°-tip.".
            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("palo", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            ' Columns 3 to 7 hold N, Mx, My, Tx and Ty, in that order. The data loop writes the
            ' five quantities in the same order. Reordering a heading therefore requires
            ' reordering the matching `Inserisci` block in both the square and the rectangular
            ' branch.
            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci(" N ", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci(" Mx ", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci(" My ", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci(" Tx ", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci(" Ty ", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            ' Units row. `max÷min` matches the two values written in each data cell.
            r1_rg = New MideVan.RelTabRiga(tab_plt)

            ' "maglia" is the lower half of the "punto" heading. Second-row cells must come in the
            ' same order as the first-row cells they complete, because each one sits under the
            ' cell in the same position.
            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("maglia", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            ' Unit labels use the smaller `stl_std_numeri` text, while the word labels of this
            ' row, such as "maglia", use `stl_norm_max`.
            r1_cl.Inserisci("n°-tip.", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            ' N and the two shears are in daN and the two moments in daN*cm. The column order is
            ' N, Mx, My, Tx, Ty, the same order in which the data cells are written.
            r1_cl.Inserisci("[daN](max÷min)", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[daN*cm](max÷min)", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[daN*cm](max÷min)", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[daN](max÷min)", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[daN](max÷min)", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

                ' One row per pile of each square or rectangular footing. The pile count comes
                ' from the square or rectangular table, picked through the footing's pointer.
                ' Footings of any other type add no rows.
                For i = 0 To PL1_n_plinti - 1
                    ' The footing type decides which table gives the pile count and the pile-type
                    ' pointer: `PL10_quad_*` for square footings and `PL10_rett_*` for rectangular
                    ' ones. Both branches then read the same per-footing arrays in `PL9_ver(i)`,
                    ' indexed by the pile number within the footing.
                    Select Case PL1_tipo_plinto(i)
                        Case tipo_plinto.quadrato
                            ' The upper bound is count - 1, so a footing whose table reports zero
                            ' piles runs no iterations and adds no rows. `sg_1_pl` is the
                            ' zero-based pile number within footing `i` and indexes every
                            ' `z_pali_*` array read below.
                            For sg_1_pl = 0 To PL10_quad_num_paliplinto(PL1_puntat_plinto(i)) - 1
                                ' `Math.Round` without a mode rounds halves to the even integer.
                                ' So 1520.5 shows as 1520 and 1521.5 shows as 1522.
                                quad_r1 = Math.Round(PL9_ver(i).z_pali_Nmax(sg_1_pl))
                                ' Max and min are rounded separately before formatting. For
                                ' example, a max of 1520.4 and a min of -39.6 print as 1520 and
                                ' -40.
                                quad_s2 = Math.Round(PL9_ver(i).z_pali_Nmin(sg_1_pl))
                                ' One row per pile. Its seven cells are created below in column
                                ' order, so the row keeps the seven columns the two header rows
                                ' have.
                                r1_rg = New MideVan.RelTabRiga(tab_plt)

                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                ' The point number is 1-based.
                                r1_cl.Inserisci("" & (i + 1).ToString, stl_norm_max)

                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                ' Shows the pile number within the footing, then the pile type
                                ' number, both 1-based.
                                r1_cl.Inserisci(String.Format("{0} - {1}", (sg_1_pl + 1), (PL10_quad_puntat_palo(PL1_puntat_plinto(i), sg_1_pl) + 1)), stl_norm_max)

                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                ' The cell reads "max(case-sextet) ÷ min(case-sextet)" with
                                ' 1-based indices. For example, "1520(3-2) ÷ -40(1-4)" means a
                                ' maximum of 1520 daN in case 3, sextet 2 and a minimum of -40 daN
                                ' in case 1, sextet 4.
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                quad_r1.ToString, _
                                                                (PL9_ver(i).z_pali_Nmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_Nmax_s(sg_1_pl) + 1), _
                                                                quad_s2.ToString, _
                                                                (PL9_ver(i).z_pali_Nmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_Nmin_s(sg_1_pl) + 1)), stl_norm_max)

                                ' Mx reuses `quad_r1` and `quad_s2`, overwriting the N values
                                ' after they have been written into the previous cell. The `_c`
                                ' and `_s` arrays hold the zero-based case and sextet of each
                                ' extreme, so the same `+ 1` is applied as for N.
                                quad_r1 = Math.Round(PL9_ver(i).z_pali_MXmax(sg_1_pl))            'differenzia quad e rett
                                quad_s2 = Math.Round(PL9_ver(i).z_pali_MXmin(sg_1_pl))
                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                quad_r1.ToString, _
                                                                (PL9_ver(i).z_pali_MXmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_MXmax_s(sg_1_pl) + 1), _
                                                                quad_s2.ToString, _
                                                                (PL9_ver(i).z_pali_MXmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_MXmin_s(sg_1_pl) + 1)), stl_norm_max)

                                ' My follows the same pattern with its own `z_pali_MY*` arrays.
                                ' Each quantity keeps its own case and sextet, so the five force
                                ' cells of one row may point to five different combinations.
                                quad_r1 = Math.Round(PL9_ver(i).z_pali_MYmax(sg_1_pl))            'differenzia quad e rett
                                quad_s2 = Math.Round(PL9_ver(i).z_pali_MYmin(sg_1_pl))
                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                quad_r1.ToString, _
                                                                (PL9_ver(i).z_pali_MYmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_MYmax_s(sg_1_pl) + 1), _
                                                                quad_s2.ToString, _
                                                                (PL9_ver(i).z_pali_MYmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_MYmin_s(sg_1_pl) + 1)), stl_norm_max)

                                ' Tx is in daN like N, with its own case and sextet indices.
                                quad_r1 = Math.Round(PL9_ver(i).z_pali_TXmax(sg_1_pl))            'differenzia quad e rett
                                quad_s2 = Math.Round(PL9_ver(i).z_pali_TXmin(sg_1_pl))
                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                quad_r1.ToString, _
                                                                (PL9_ver(i).z_pali_TXmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_TXmax_s(sg_1_pl) + 1), _
                                                                quad_s2.ToString, _
                                                                (PL9_ver(i).z_pali_TXmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_TXmin_s(sg_1_pl) + 1)), stl_norm_max)

                                ' Ty is the seventh and last cell of the row.
                                quad_r1 = Math.Round(PL9_ver(i).z_pali_TYmax(sg_1_pl))            'differenzia quad e rett
                                quad_s2 = Math.Round(PL9_ver(i).z_pali_TYmin(sg_1_pl))
                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                quad_r1.ToString, _
                                                                (PL9_ver(i).z_pali_TYmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_TYmax_s(sg_1_pl) + 1), _
                                                                quad_s2.ToString, _
                                                                (PL9_ver(i).z_pali_TYmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_TYmin_s(sg_1_pl) + 1)), stl_norm_max)
                            Next
                        ' Rectangular footings repeat the square branch cell for cell. Only the
                        ' pile count and the pile-type pointer come from the `PL10_rett_*` tables;
                        ' the force values still come from `PL9_ver(i)`. A change to the cell
                        ' layout has to be made in both branches to keep the columns aligned.
                        Case tipo_plinto.rettangolare
                            ' Same bound as the square branch, but taken from
                            ' `PL10_rett_num_paliplinto`. Here `PL1_puntat_plinto(i)` indexes the
                            ' rectangular table, not the square one.
                            For sg_1_pl = 0 To PL10_rett_num_paliplinto(PL1_puntat_plinto(i)) - 1
                                ' `rett_s1` holds the max and `rett_r2` the min, the same roles
                                ' `quad_r1` and `quad_s2` have in the square branch.
                                rett_s1 = Math.Round(PL9_ver(i).z_pali_Nmax(sg_1_pl))
                                rett_r2 = Math.Round(PL9_ver(i).z_pali_Nmin(sg_1_pl))
                                r1_rg = New MideVan.RelTabRiga(tab_plt)

                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci("" & (i + 1).ToString)

                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                ' Shows the pile number within the footing, then the pile type
                                ' read from `PL10_rett_puntat_palo`, both shifted to 1-based.
                                r1_cl.Inserisci(String.Format("{0} - {1}", (sg_1_pl + 1), (PL10_rett_puntat_palo(PL1_puntat_plinto(i), sg_1_pl) + 1)), stl_norm_max)

                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                rett_s1.ToString, _
                                                                (PL9_ver(i).z_pali_Nmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_Nmax_s(sg_1_pl) + 1), _
                                                                rett_r2.ToString, _
                                                                (PL9_ver(i).z_pali_Nmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_Nmin_s(sg_1_pl) + 1)), stl_norm_max)

                                ' Moments follow in the same order as in the square branch, so the
                                ' columns agree whichever branch wrote the row.
                                rett_s1 = Math.Round(PL9_ver(i).z_pali_MXmax(sg_1_pl))            'differenzia quad e rett
                                rett_r2 = Math.Round(PL9_ver(i).z_pali_MXmin(sg_1_pl))
                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                rett_s1.ToString, _
                                                                (PL9_ver(i).z_pali_MXmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_MXmax_s(sg_1_pl) + 1), _
                                                                rett_r2.ToString, _
                                                                (PL9_ver(i).z_pali_MXmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_MXmin_s(sg_1_pl) + 1)), stl_norm_max)

                                rett_s1 = Math.Round(PL9_ver(i).z_pali_MYmax(sg_1_pl))            'differenzia quad e rett
                                rett_r2 = Math.Round(PL9_ver(i).z_pali_MYmin(sg_1_pl))
                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                rett_s1.ToString, _
                                                                (PL9_ver(i).z_pali_MYmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_MYmax_s(sg_1_pl) + 1), _
                                                                rett_r2.ToString, _
                                                                (PL9_ver(i).z_pali_MYmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_MYmin_s(sg_1_pl) + 1)), stl_norm_max)

                                rett_s1 = Math.Round(PL9_ver(i).z_pali_TXmax(sg_1_pl))            'differenzia quad e rett
                                rett_r2 = Math.Round(PL9_ver(i).z_pali_TXmin(sg_1_pl))
                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                rett_s1.ToString, _
                                                                (PL9_ver(i).z_pali_TXmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_TXmax_s(sg_1_pl) + 1), _
                                                                rett_r2.ToString, _
                                                                (PL9_ver(i).z_pali_TXmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_TXmin_s(sg_1_pl) + 1)), stl_norm_max)

                                rett_s1 = Math.Round(PL9_ver(i).z_pali_TYmax(sg_1_pl))            'differenzia quad e rett
                                rett_r2 = Math.Round(PL9_ver(i).z_pali_TYmin(sg_1_pl))
                                r1_cl = New MideVan.RelTabCella(r1_rg)
                                r1_cl.Inserisci(String.Format("{0}({1}-{2}) ÷ {3}({4}-{5})", _
                                                                rett_s1.ToString, _
                                                                (PL9_ver(i).z_pali_TYmax_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_TYmax_s(sg_1_pl) + 1), _
                                                                rett_r2.ToString, _
                                                                (PL9_ver(i).z_pali_TYmin_c(sg_1_pl) + 1), _
                                                                (PL9_ver(i).z_pali_TYmin_s(sg_1_pl) + 1)), stl_norm_max)
                            Next
                    End Select
                Next

            ' An empty spacer row, then a caption row. Both span all seven columns and have only
            ' an upper border, so the caption sits under the table.
            r1_rg = New MideVan.RelTabRiga(tab_plt)
            ' The spacer cell gets no text. Its upper border is the only line it keeps, and that
            ' line is drawn under the last data row.
            r1_cl = New MideVan.RelTabCella(r1_rg)

            ' Spans the seven columns of this table.
            r1_cl.IntervalloColonne = 7
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.RigaDes = False
            r1_cl.Stile.RigaSin = False

            ' The caption row has the same span and border flags as the spacer above; only the
            ' text differs.
            r1_rg = New MideVan.RelTabRiga(tab_plt)
            r1_cl = New MideVan.RelTabCella(r1_rg)

            r1_cl.IntervalloColonne = 7
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.RigaDes = False
            r1_cl.Stile.RigaSin = False
            r1_cl.Inserisci(" sollecitazioni in testa ai pali", stl_std_numeri)

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")


            'titolo tabella delle sollecitazioni in testa ai pali
            tit = New MideVan.RelETitolo("- Sollecitazioni in Testa di tutti i Pali di tutti i Plinti.", 2, rl)

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")


            'Carica la stringa dei casi utilizzati per il calcolo delle sollecitazioni in testa ai pali
            Dim stringa_cas As String
            ' `stringa_cas` starts empty so that the first accepted case is added without a comma.
            ' The `<> ""` test below relies on this starting value.
            stringa_cas = ""
            ' Builds the list of load cases for which the check returns 1. For example, cases 1
            ' and 3 accepted give " Caso 1, Caso 3.". With none accepted the text ends with a lone
            ' ".". The table loop below drops cases that return 0, so the list and the table agree
            ' while the check returns only 0 or 1.
            For sg_1_pl = 0 To PL2_cascar_num - 1
                ' Each call gets its own new message object, so no messages are carried from one
                ' case to the next.
                If VerificheStrGeo.VerificheDati_SLU_TA_Str(New MideVan.MsgEsecuzionePattumiera(), sg_1_pl) = 1 Then
                    ' A comma goes before every case except the first. Each case text starts with
                    ' a space, so the joined text reads ", Caso 3".
                    If stringa_cas <> "" Then
                        stringa_cas = stringa_cas & ","
                    End If
                    stringa_cas = stringa_cas & " Caso " & (sg_1_pl + 1).ToString
                End If
            Next
            stringa_cas = stringa_cas & "."

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci("Casi di carico utilizzati per il calcolo delle sollecitazioni in testa ai pali : " & stringa_cas)

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")


            ' Second table, with ten columns: point, label, pile index, pile type, case-sextet and
            ' the five forces.
            tab_plt = New MideVan.RelETabella(rl)

            ' Header row of the detail table. Read across the two rows, the headings pair as
            ' punto/maglia, tipo/plinto, ind./palo, tipo/palo and caso-/sest., followed by the
            ' five forces with their units.
            r1_rg = New MideVan.RelTabRiga(tab_plt)

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("punto", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            ' "tipo" appears twice in this row. The first, above "plinto", is filled with the
            ' footing label. The second, above "palo", is filled with the pile-type number.
            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("tipo", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("ind.", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("tipo", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            ' "caso-" and "sest." below it head the "(case-sextet)" column.
            r1_cl.Inserisci("caso-", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("N", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("Mx", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("My", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("Tx", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("Ty", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            ' Ten unit cells, one under each of the ten headings above. The span of 10 in the
            ' closing rows depends on this count.
            r1_rg = New MideVan.RelTabRiga(tab_plt)

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("maglia", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("plinto", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("palo", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("palo", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("sest.", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[daN]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[daN*cm]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[daN*cm]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[daN]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[daN]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            ' Only footings on piles appear in the detail table. The summary table above lists
            ' every square or rectangular footing.
            For i = 0 To PL1_n_plinti - 1
                If Not (PuntoMagliaSuPali(i)) Then Continue For
                ' The two branches differ only in which `PL10_*` tables they read. Footings of any
                ' other type pass the pile filter above but add no rows.
                Select Case PL1_tipo_plinto(i)
                    Case tipo_plinto.quadrato
                        ' `pla_cont` counts the rows already written for this footing. Only the
                        ' first row carries the footing label and later rows show "//". It must be
                        ' reset for each footing: a variable declared inside a loop body keeps its
                        ' value across iterations unless it is assigned again.
                        Dim pla_cont As Integer
                        pla_cont = 0
                        ' Outer loop over the piles of the footing. Each pile gets one row for
                        ' every sextet of every accepted case. For example, 4 piles and 2 accepted
                        ' cases with 3 and 5 sextets give 4 × (3 + 5) = 32 rows.
                        For sg_1_pl = 0 To PL10_quad_num_paliplinto(PL1_puntat_plinto(i)) - 1
                            ' Row order is pile, then load case, then sextet. Only the sextets
                            ' that exist for each case are listed, so cases may contribute
                            ' different numbers of rows.
                            For sg_2_pl = 0 To PL2_cascar_num - 1
                                ' The same test that builds the case list above. Cases rejected
                                ' here produce no rows for any pile.
                                If VerificheStrGeo.VerificheDati_SLU_TA_Str(New MideVan.MsgEsecuzionePattumiera(), sg_2_pl) = 0 Then Continue For
                                ' `PL2_cascar_numQuint(sg_2_pl)` is the sextet count of this case.
                                ' `j` becomes the sextet index, and with `sg_2_pl` and `sg_1_pl`
                                ' it indexes the three-dimensional `pali_*` arrays as (case,
                                ' sextet, pile).
                                For j = 0 To PL2_cascar_numQuint(sg_2_pl) - 1
                                    r1_rg = New MideVan.RelTabRiga(tab_plt)

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    ' The point number is repeated on every row, unlike the
                                    ' footing label in the next cell.
                                    r1_cl.Inserisci((i + 1).ToString, stl_norm_max)

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    ' Only the first row of the footing gets the label, not the
                                    ' first row of each pile, because `pla_cont` is not reset
                                    ' between piles. The "//" cells are centred. The label cell
                                    ' gets no `StileCrea` call and so no alignment setting here.
                                    If pla_cont = 0 Then
                                        r1_cl.Inserisci(EtichettaPlinto(i), stl_norm_max)
                                    Else
                                        r1_cl.Inserisci("//", stl_norm_max)
                                        r1_cl.StileCrea()
                                        r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                                    End If
                                    pla_cont = pla_cont + 1

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    ' Zero-based pile number within the footing, shown 1-based
                                    ' under "ind./palo".
                                    r1_cl.Inserisci("" & (sg_1_pl + 1).ToString, stl_norm_max)

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    ' The pile-type number, from the square pointer table and
                                    ' shown 1-based. It is the same value that `cc_pal` receives
                                    ' below for the highlight test.
                                    r1_cl.Inserisci((PL10_quad_puntat_palo(PL1_puntat_plinto(i), sg_1_pl) + 1).ToString, stl_norm_max)

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    ' The case and sextet are 1-based, in the same "(case-sextet)"
                                    ' form as the summary cells above.
                                    r1_cl.Inserisci(String.Format("({0}-{1})", (sg_2_pl + 1), (j + 1)), stl_norm_max)

                                    ' When this pile was not computed for the case and sextet, one
                                    ' cell spanning five columns replaces the five force cells.
                                    ' This keeps the row at the same ten columns as a computed
                                    ' row.
                                    If PL9_ver(i).pali_calc(sg_2_pl, j, sg_1_pl) Then
                                        ' `cc_pal` is declared inside this `If` and is assigned
                                        ' before any read, so no value from an earlier row can
                                        ' reach the highlight tests.
                                        Dim cc_pal As Integer
                                        ' `cc_pal` is the pile type of this pile. The `SMTP_`
                                        ' arrays are indexed by pile type and hold the case,
                                        ' sextet, footing and pile where that type reaches its
                                        ' extreme. A cell is highlighted only when all four
                                        ' indices match this row. An `ipm` of -1 never equals a
                                        ' footing index, so a type with no recorded extreme gets
                                        ' no highlight.
                                        cc_pal = PL10_quad_puntat_palo(PL1_puntat_plinto(i), sg_1_pl)

                                        ' Column 6, N. Each of the five force cells repeats the
                                        ' same four-index test against its own quantity's
                                        ' `SMTP_*Max` arrays. Only the style differs between the
                                        ' branches; the value is rounded the same way in both.
                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        ' Only the maximum of each quantity is highlighted in this
                                        ' table. The minimum appears in the per-type summary
                                        ' further down.
                                        If SMTP_NorMax_icas(cc_pal) = sg_2_pl And SMTP_NorMax_ises(cc_pal) = j And SMTP_NorMax_ipm(cc_pal) = i And SMTP_NorMax_ipal(cc_pal) = sg_1_pl Then
                                            ' Forces are rounded to whole daN with halves to even.
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Norm(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Norm(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If

                                        ' Column 7, Mx, tested against the `SMTP_MomXMax_*`
                                        ' location recorded for this pile type.
                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        If SMTP_MomXMax_icas(cc_pal) = sg_2_pl And SMTP_MomXMax_ises(cc_pal) = j And SMTP_MomXMax_ipm(cc_pal) = i And SMTP_MomXMax_ipal(cc_pal) = sg_1_pl Then
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Momx(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Momx(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If

                                        ' Column 8, My, tested against `SMTP_MomYMax_*`.
                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        If SMTP_MomYMax_icas(cc_pal) = sg_2_pl And SMTP_MomYMax_ises(cc_pal) = j And SMTP_MomYMax_ipm(cc_pal) = i And SMTP_MomYMax_ipal(cc_pal) = sg_1_pl Then
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Momy(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Momy(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If

                                        ' Column 9, Tx, tested against `SMTP_TagXMax_*`.
                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        If SMTP_TagXMax_icas(cc_pal) = sg_2_pl And SMTP_TagXMax_ises(cc_pal) = j And SMTP_TagXMax_ipm(cc_pal) = i And SMTP_TagXMax_ipal(cc_pal) = sg_1_pl Then
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Tagx(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Tagx(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If

                                        ' Column 10, Ty, the last cell of a computed row.
                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        If SMTP_TagYMax_icas(cc_pal) = sg_2_pl And SMTP_TagYMax_ises(cc_pal) = j And SMTP_TagYMax_ipm(cc_pal) = i And SMTP_TagYMax_ipal(cc_pal) = sg_1_pl Then
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Tagy(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Tagy(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If
                                    Else
                                        ' Five cells come before the `If`, and this cell spans 5
                                        ' in place of the force cells. Together they keep the row
                                        ' at ten columns.
                                        r1_cl = New MideVan.RelTabCella(r1_rg)
                                        ' Five, the number of force columns being replaced.
                                        r1_cl.IntervalloColonne = 5
                                        r1_cl.Inserisci("non utilizzato!", stl_norm_max)
                                        r1_cl.StileCrea()
                                        r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                                    End If
                                Next
                            Next
                        Next
                    ' Rectangular footings repeat the square layout exactly, reading the pile
                    ' count and the pile-type pointer from `PL10_rett_*`. Any change to the row
                    ' layout or to the highlighting has to be made in both branches.
                    Case tipo_plinto.rettangolare
                        ' This branch has its own `pla_cont`, also reset to 0 before the first row
                        ' of each footing, so each footing shows its label once.
                        Dim pla_cont As Integer
                        pla_cont = 0
                        For sg_1_pl = 0 To PL10_rett_num_paliplinto(PL1_puntat_plinto(i)) - 1
                            For sg_2_pl = 0 To PL2_cascar_num - 1
                                ' The check is called again for every pile, each time with a new
                                ' message object. A footing with 4 piles and 6 cases therefore
                                ' makes 24 calls here.
                                If VerificheStrGeo.VerificheDati_SLU_TA_Str(New MideVan.MsgEsecuzionePattumiera(), sg_2_pl) = 0 Then Continue For
                                For j = 0 To PL2_cascar_numQuint(sg_2_pl) - 1
                                    r1_rg = New MideVan.RelTabRiga(tab_plt)

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    r1_cl.Inserisci((i + 1).ToString, stl_norm_max)

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    If pla_cont = 0 Then
                                        r1_cl.Inserisci(EtichettaPlinto(i), stl_norm_max)
                                    Else
                                        r1_cl.Inserisci("//", stl_norm_max)
                                        r1_cl.StileCrea()
                                        r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                                    End If
                                    pla_cont = pla_cont + 1

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    r1_cl.Inserisci("" & (sg_1_pl + 1).ToString, stl_norm_max)

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    r1_cl.Inserisci((PL10_rett_puntat_palo(PL1_puntat_plinto(i), sg_1_pl) + 1).ToString, stl_norm_max)

                                    r1_cl = New MideVan.RelTabCella(r1_rg)
                                    r1_cl.Inserisci(String.Format("({0}-{1})", (sg_2_pl + 1), (j + 1)), stl_norm_max)

                                    If PL9_ver(i).pali_calc(sg_2_pl, j, sg_1_pl) Then
                                        Dim cc_pal As Integer
                                        ' Pile type from the rectangular pointer table. It indexes
                                        ' the same `SMTP_*` arrays as the square branch, so a
                                        ' square and a rectangular footing that share a pile type
                                        ' compete for the same highlight, and the footing index
                                        ' `ipm` decides which one gets it.
                                        cc_pal = PL10_rett_puntat_palo(PL1_puntat_plinto(i), sg_1_pl)

                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        If SMTP_NorMax_icas(cc_pal) = sg_2_pl And SMTP_NorMax_ises(cc_pal) = j And SMTP_NorMax_ipm(cc_pal) = i And SMTP_NorMax_ipal(cc_pal) = sg_1_pl Then
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Norm(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Norm(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If

                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        If SMTP_MomXMax_icas(cc_pal) = sg_2_pl And SMTP_MomXMax_ises(cc_pal) = j And SMTP_MomXMax_ipm(cc_pal) = i And SMTP_MomXMax_ipal(cc_pal) = sg_1_pl Then
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Momx(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Momx(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If

                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        If SMTP_MomYMax_icas(cc_pal) = sg_2_pl And SMTP_MomYMax_ises(cc_pal) = j And SMTP_MomYMax_ipm(cc_pal) = i And SMTP_MomYMax_ipal(cc_pal) = sg_1_pl Then
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Momy(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Momy(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If

                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        If SMTP_TagXMax_icas(cc_pal) = sg_2_pl And SMTP_TagXMax_ises(cc_pal) = j And SMTP_TagXMax_ipm(cc_pal) = i And SMTP_TagXMax_ipal(cc_pal) = sg_1_pl Then
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Tagx(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Tagx(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If

                                        r1_cl = New MideVan.RelTabCella(r1_rg)

                                        If SMTP_TagYMax_icas(cc_pal) = sg_2_pl And SMTP_TagYMax_ises(cc_pal) = j And SMTP_TagYMax_ipm(cc_pal) = i And SMTP_TagYMax_ipal(cc_pal) = sg_1_pl Then
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Tagy(sg_2_pl, j, sg_1_pl)).ToString, stl_pal)
                                        Else
                                            r1_cl.Inserisci(Math.Round(PL9_ver(i).pali_Tagy(sg_2_pl, j, sg_1_pl)).ToString, stl_norm_max)
                                        End If
                                    Else
                                        ' Same five-column placeholder as the square branch.
                                        r1_cl = New MideVan.RelTabCella(r1_rg)
                                        r1_cl.IntervalloColonne = 5
                                        r1_cl.Inserisci("non utilizzato!", stl_norm_max)
                                        r1_cl.StileCrea()
                                        r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                                    End If
                                Next
                            Next
                        Next
                End Select
            Next

            ' The spacer and caption rows span 10, the column count of the detail table.
            r1_rg = New MideVan.RelTabRiga(tab_plt)
            r1_cl = New MideVan.RelTabCella(r1_rg)

            r1_cl.IntervalloColonne = 10
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.RigaDes = False
            r1_cl.Stile.RigaSin = False

            r1_rg = New MideVan.RelTabRiga(tab_plt)
            r1_cl = New MideVan.RelTabCella(r1_rg)

            r1_cl.IntervalloColonne = 10
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.RigaDes = False
            r1_cl.Stile.RigaSin = False
            r1_cl.Inserisci(" Sollecitazioni plinto per plinto, palo per palo, caso per caso.", stl_std_numeri)

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")
        End If

        'Sollecitazioni Massime
        If rel_cb_21 Then
            ' Green marks maxima and blue marks minima. The legend text written below names these
            ' colours, so change both together.
            Dim stl_max, stl_min As MideVan.RelStileTes

            'def stili relativi alle sollecitazioni massime e minime
            stl_max = New MideVan.RelStileTes()
            ' These two styles exist only inside the `rel_cb_21` block. Green and blue are the
            ' only colours the legend paragraph names.
            stl_max.CarColore = Color.Green
            stl_min = New MideVan.RelStileTes()
            stl_min.CarColore = Color.Blue

            'statistiche sulle sollecitazioni in testa ai pali
            Dim sg_p As Integer

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            'titolo tabella riassuntiva delle sollecitazioni in testa ai pali
            tit = New MideVan.RelETitolo("- Sollecitazioni Massime e Minime in Testa ai Pali.", 2, rl)

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            ' The text continues into the coloured words below, so these five calls form one
            ' sentence.
            par_sol_pal.Inserisci("Le seguenti tabelle elencano i massimi valori di ciascun tipo di sollecitazione in testa al palo. La ricerca è effettuata fra tutti i pali dello stesso tipo e le condizioni di carico; le sollecitazioni sono espresse nel sistema di riferimento locale (in ")
            par_sol_pal.Inserisci("blu ", stl_min)
            par_sol_pal.Inserisci("i valori minimi ed in ")
            par_sol_pal.Inserisci("verde ", stl_max)
            par_sol_pal.Inserisci("i valori massimi).")

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            'dim quantita'
            Dim sg_ott As Integer

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")
            ' One summary table per pile type, including types no footing uses. Those still get
            ' their title followed by a short note, and no table.
            For i = 0 To PL10_pal_num - 1
                ' Diameter rounded to one decimal with halves to even, so 40.25 cm shows as 40.2.
                ' The length is printed as stored.
                tit = New MideVan.RelETitolo("- tabella riassuntiva per Pali Tipo : " & (i + 1).ToString & " (diametro = " & Math.Round(PL10_pal_cls_diam(i), 1).ToString & " cm, lunghezza = " & PL10_pal_cls_lung(i).ToString & " cm)", 4, rl)
                ' Space under the per-type title, written for used and unused types alike.
                par_sol_pal = New MideVan.RelEParagrafo(rl)
                par_sol_pal.Inserisci(" ")
                ' An unused type stops here, before any of its extreme arrays are read.
                If Not (PaloUtilizzato(i)) Then
                    ' An unused type gets this note and a spacer, then the loop moves to the next
                    ' type without building a table or a caption.
                    par_sol_pal = New MideVan.RelEParagrafo(rl)
                    par_sol_pal.Inserisci("Palo non utilizzato nel lavoro.")
                    par_sol_pal = New MideVan.RelEParagrafo(rl)
                    par_sol_pal.Inserisci(" ")
                    Continue For
                End If
                ' One entry per extreme value of this pile type. An `ipm` of -1 marks an extreme
                ' that has no location, so it is left out. This gives at most ten entries,
                ' labelled N+, N-, Mx+, Mx-, My+, My-, Tx+, Tx-, Ty+ and Ty-.
                Dim lis_tipo_pali_ord As List(Of OrdineTabellaPali)
                ' A new list for each pile type, so no entries carry over from one type's table
                ' into the next.
                lis_tipo_pali_ord = New List(Of OrdineTabellaPali)
                ' The adds run N max, N min, then Mx, My, Tx and Ty, each with max before min. The
                ' `Testo` label is all that records which extreme an entry came from, because the
                ' sort below may change this order.
                If SMTP_NorMax_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_NorMax_ipm(i), SMTP_NorMax_icas(i), SMTP_NorMax_ises(i), SMTP_NorMax_ipal(i), "N+"))
                If SMTP_NorMin_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_NorMin_ipm(i), SMTP_NorMin_icas(i), SMTP_NorMin_ises(i), SMTP_NorMin_ipal(i), "N-"))
                If SMTP_MomXMax_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_MomXMax_ipm(i), SMTP_MomXMax_icas(i), SMTP_MomXMax_ises(i), SMTP_MomXMax_ipal(i), "Mx+"))
                If SMTP_MomXMin_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_MomXMin_ipm(i), SMTP_MomXMin_icas(i), SMTP_MomXMin_ises(i), SMTP_MomXMin_ipal(i), "Mx-"))
                If SMTP_MomYMax_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_MomYMax_ipm(i), SMTP_MomYMax_icas(i), SMTP_MomYMax_ises(i), SMTP_MomYMax_ipal(i), "My+"))
                If SMTP_MomYMin_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_MomYMin_ipm(i), SMTP_MomYMin_icas(i), SMTP_MomYMin_ises(i), SMTP_MomYMin_ipal(i), "My-"))
                If SMTP_TagXMax_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_TagXMax_ipm(i), SMTP_TagXMax_icas(i), SMTP_TagXMax_ises(i), SMTP_TagXMax_ipal(i), "Tx+"))
                If SMTP_TagXMin_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_TagXMin_ipm(i), SMTP_TagXMin_icas(i), SMTP_TagXMin_ises(i), SMTP_TagXMin_ipal(i), "Tx-"))
                If SMTP_TagYMax_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_TagYMax_ipm(i), SMTP_TagYMax_icas(i), SMTP_TagYMax_ises(i), SMTP_TagYMax_ipal(i), "Ty+"))
                If SMTP_TagYMin_ipm(i) <> -1 Then lis_tipo_pali_ord.Add(New OrdineTabellaPali(SMTP_TagYMin_ipm(i), SMTP_TagYMin_icas(i), SMTP_TagYMin_ises(i), SMTP_TagYMin_ipal(i), "Ty-"))
                ' The merge below only joins entries that lie next to each other.
                ' `OrdineTabellaPali.Ordina` must therefore place every pair that `Equals`
                ' considers equal side by side.
                lis_tipo_pali_ord.Sort(New OrdineTabellaPali.Ordina)
                'sintetizzo l'elenco per fondere gli elementi identici
                sg_p = 0
                ' `Count - 1`: the last element has nothing after it to compare with.
                While sg_p < lis_tipo_pali_ord.Count - 1
                    ' `sg_ott` starts at the element right after the one being kept. Trace for [a,
                    ' b, b2, c] where b2 equals b: a differs from b, so `sg_p` moves to 1. b2
                    ' equals b, so it is merged into b and removed, giving [a, b, c]. c differs
                    ' from b, so `sg_p` moves to 2. The test 2 < 2 fails and the list ends with
                    ' three entries.
                    sg_ott = sg_p + 1
                    ' The count is read again on each test because `RemoveAt` shrinks the list
                    ' inside this loop.
                    Do While sg_ott < lis_tipo_pali_ord.Count
                        ' After `RemoveAt`, the next element slides into index `sg_ott`, so the
                        ' same index is tested again without incrementing. If the removals reach
                        ' the end of the list, `sg_p` already sits on the last element and the
                        ' outer `While` ends.
                        If lis_tipo_pali_ord(sg_ott).Equals(lis_tipo_pali_ord(sg_p)) Then
                            ' The entry that survives is always the earlier one, at `sg_p`. The
                            ' later one is folded into it and then removed, so the row written for
                            ' the pair comes from the entry at `sg_p`.
                            lis_tipo_pali_ord(sg_p).Fondi(lis_tipo_pali_ord(sg_ott)) 'aggiungo il palo: sg_ott al palo sg_p
                            lis_tipo_pali_ord.RemoveAt(sg_ott)
                        Else
                            ' On a mismatch the compared element becomes the new reference.
                            ' Nothing before it is looked at again, which is why the sort must
                            ' already have placed equal entries together.
                            sg_p = sg_ott
                            Exit Do
                        End If
                    Loop
                End While

                ' A new table for each used pile type.
                tab_plt = New MideVan.RelETabella(rl)
                ' Header row of the per-type table: Cosa, Caso-, punto, ind., tipo and the five
                ' forces, ten columns in all.
                r1_rg = New MideVan.RelTabRiga(tab_plt)

                r1_cl = New MideVan.RelTabCella(r1_rg)
                ' "Cosa" heads the label column filled from `Testo`. Its lower half is the empty
                ' cell at the start of the next row.
                r1_cl.Inserisci("Cosa", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("Caso-", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("punto", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("ind.", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("tipo", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("N", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("Mx", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("My", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("Tx", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("Ty", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                ' Second header row. The empty first cell completes "Cosa", so every column keeps
                ' two header cells and the borders line up.
                r1_rg = New MideVan.RelTabRiga(tab_plt)

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("sest.", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("maglia", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("palo", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("plinto", stl_norm_max)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("[daN]", stl_std_numeri)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("[daN*cm]", stl_std_numeri)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("[daN*cm]", stl_std_numeri)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("[daN]", stl_std_numeri)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("[daN]", stl_std_numeri)
                r1_cl.StileCrea()
                r1_cl.Stile.RigaSup = False
                r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                r1_cl.Stile.SfoColore = Color.LightGray

                ' Rows follow the sorted and merged order of the entries.
                For sg_ott = 0 To lis_tipo_pali_ord.Count - 1
                    ' One row per entry left after the merge. If every `ipm` of this type is -1
                    ' the list is empty, and the table has only its header rows and the two
                    ' closing rows.
                    r1_rg = New MideVan.RelTabRiga(tab_plt)

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    ' The label column for the row. After merging it may stand for several
                    ' extremes found at the same location.
                    r1_cl.Inserisci(lis_tipo_pali_ord(sg_ott).Testo, stl_std_numeri)

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    ' The case and sextet are stored zero-based and shown 1-based, like in the
                    ' detail table.
                    r1_cl.Inserisci(String.Format("{0}-{1}", lis_tipo_pali_ord(sg_ott).IndiceCaso + 1, lis_tipo_pali_ord(sg_ott).IndiceSestetto + 1), stl_norm_max)

                    ' "punto/maglia" column: the footing index of the entry, 1-based. The "plinto"
                    ' column further on shows the label for the same index.
                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    r1_cl.Inserisci(String.Format("{0}", lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia + 1), stl_norm_max)

                    ' "ind./palo" column: the pile number within that footing, 1-based.
                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    r1_cl.Inserisci(String.Format("{0}", lis_tipo_pali_ord(sg_ott).IndicePalo + 1), stl_norm_max)

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    ' The footing label comes from the footing index stored in the entry, not from
                    ' the loop variable.
                    r1_cl.Inserisci(EtichettaPlinto(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia), stl_norm_max)

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    ' The pile-type index `i` picks the extremes to compare against. Max is tested
                    ' before min, so an entry that is both the maximum and the minimum of a
                    ' quantity is shown in green.
                    If SMTP_NorMax_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_NorMax_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_NorMax_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_NorMax_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        ' The value is read again from the verification arrays of the footing
                        ' stored in the entry, at its case, sextet and pile indices. The merged
                        ' entry only decides which row the value appears in.
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Norm(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_max)
                    ElseIf SMTP_NorMin_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_NorMin_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_NorMin_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_NorMin_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        ' Blue when the entry's location matches the stored N minimum of this
                        ' type, for example an "N-" entry whose location is not also the N
                        ' maximum.
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Norm(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_min)
                    Else
                        ' A location that is neither the N max nor the N min, such as an "Mx+"
                        ' row, still shows its N value here, in the plain style.
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Norm(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_norm_max)
                    End If

                    ' The Mx, My, Tx and Ty cells repeat the same max-then-min test with their own
                    ' `SMTP_*` arrays. One row can therefore show several coloured cells when its
                    ' location is an extreme for several quantities.
                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    If SMTP_MomXMax_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_MomXMax_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_MomXMax_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_MomXMax_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Momx(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_max)
                    ElseIf SMTP_MomXMin_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_MomXMin_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_MomXMin_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_MomXMin_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Momx(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_min)
                    Else
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Momx(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_norm_max)
                    End If

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    If SMTP_MomYMax_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_MomYMax_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_MomYMax_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_MomYMax_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Momy(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_max)
                    ElseIf SMTP_MomYMin_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_MomYMin_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_MomYMin_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_MomYMin_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Momy(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_min)
                    Else
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Momy(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_norm_max)
                    End If

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    If SMTP_TagXMax_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_TagXMax_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_TagXMax_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_TagXMax_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Tagx(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_max)
                    ElseIf SMTP_TagXMin_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_TagXMin_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_TagXMin_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_TagXMin_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Tagx(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_min)
                    Else
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Tagx(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_norm_max)
                    End If

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    If SMTP_TagYMax_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_TagYMax_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_TagYMax_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_TagYMax_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Tagy(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_max)
                    ElseIf SMTP_TagYMin_icas(i) = lis_tipo_pali_ord(sg_ott).IndiceCaso And SMTP_TagYMin_ises(i) = lis_tipo_pali_ord(sg_ott).IndiceSestetto And SMTP_TagYMin_ipm(i) = lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia And SMTP_TagYMin_ipal(i) = lis_tipo_pali_ord(sg_ott).IndicePalo Then
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Tagy(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_min)
                    Else
                        r1_cl.Inserisci(Math.Round(PL9_ver(lis_tipo_pali_ord(sg_ott).IndicePuntoMaglia).pali_Tagy(lis_tipo_pali_ord(sg_ott).IndiceCaso, lis_tipo_pali_ord(sg_ott).IndiceSestetto, lis_tipo_pali_ord(sg_ott).IndicePalo)).ToString, stl_norm_max)
                    End If
                Next
                ' The closing rows span 10, the column count of this per-type table.
                r1_rg = New MideVan.RelTabRiga(tab_plt)
                r1_cl = New MideVan.RelTabCella(r1_rg)

                r1_cl.IntervalloColonne = 10
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.RigaDes = False
                r1_cl.Stile.RigaSin = False

                r1_rg = New MideVan.RelTabRiga(tab_plt)
                r1_cl = New MideVan.RelTabCella(r1_rg)

                r1_cl.IntervalloColonne = 10
                r1_cl.StileCrea()
                r1_cl.Stile.RigaInf = False
                r1_cl.Stile.RigaDes = False
                r1_cl.Stile.RigaSin = False
                ' The caption gives the pile type 1-based, the same number as in the title above
                ' the table.
                r1_cl.Inserisci("massime sollecitazioni per il Tipo Palo n° " & (i + 1).ToString, stl_std_numeri)
            Next

        End If

        'Spostamenti di plinto su pali
        If rel_cb_22 Then
            ' Displacement block. The method has already returned at the start when the
            ' circular-pile count is zero, so this block is only reached when that count is above
            ' zero.
            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            tit = New MideVan.RelETitolo("- Spostamenti del Plinto su Pali.", 2, rl)

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            ' The columns below are the centre's SZ, SX, SY, RX and RY, in that order.
            par_sol_pal.Inserisci("Vengono riportati gli spostamenti lungo X, Y e Z  e le rotazioni attorno agli assi X ed Y del centro del Plinto su Pali.")

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            ' Six columns: the point, then SZ, SX, SY, RX and RY. Each displacement cell holds two
            ' values joined by "~".
            tab_plt = New MideVan.RelETabella(rl)
            r1_rg = New MideVan.RelTabRiga(tab_plt)

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("punto", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("SZ", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("SX", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("SY", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("RX", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("RY", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_rg = New MideVan.RelTabRiga(tab_plt)

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("maglia", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            ' Units: the three displacements in cm and the two rotations in degrees.
            r1_cl.Inserisci("[cm]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[cm]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[cm]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[°]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[°]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            ' The case indices of the footing's extremes. They are set again for every footing
            ' before use.
            Dim cc_pm_sz_max, cc_pm_sx_max, cc_pm_sy_max, cc_pm_rx_max, cc_pm_ry_max As Integer
            Dim cc_pm_sz_min, cc_pm_sx_min, cc_pm_sy_min, cc_pm_rx_min, cc_pm_ry_min As Integer
            ' The sextet indices paired with the case indices above.
            Dim ses_pm_sz_max, ses_pm_sx_max, ses_pm_sy_max, ses_pm_rx_max, ses_pm_ry_max As Integer
            Dim ses_pm_sz_min, ses_pm_sx_min, ses_pm_sy_min, ses_pm_rx_min, ses_pm_ry_min As Integer
            ' The displacement or rotation at each extreme's combination. These are written to the
            ' row right after.
            Dim ult_z_pm_sotto, ult_z_pm_sopra, ult_x_pm_sotto, ult_x_pm_sopra, ult_y_pm_sotto, ult_y_pm_sopra, ult_rx_pm_sotto, ult_rx_pm_sopra, ult_ry_pm_sotto, ult_ry_pm_sopra As Double
            ' One row per footing on piles, in footing order, each with six cells.
            For i = 0 To PL1_n_plinti - 1
                ' Only footings that stand on piles get a row. The same filter applies to the
                ' detail table and the vertex table.
                If Not (PuntoMagliaSuPali(i)) Then Continue For
                ' The case and sextet indices come from element 0 of the per-pile extreme arrays.
                ' So every displacement shown belongs to the load combination that gave the first
                ' pile of the footing its extreme. SZ follows the N extremes, SX follows Tx, SY
                ' follows Ty, RX follows Mx and RY follows My. Every footing listed here must have
                ' at least one pile.
                cc_pm_sz_max = PL9_ver(i).z_pali_Nmax_c(0)
                cc_pm_sx_max = PL9_ver(i).z_pali_TXmax_c(0)
                cc_pm_sy_max = PL9_ver(i).z_pali_TYmax_c(0)
                cc_pm_rx_max = PL9_ver(i).z_pali_MXmax_c(0)
                cc_pm_ry_max = PL9_ver(i).z_pali_MYmax_c(0)

                cc_pm_sz_min = PL9_ver(i).z_pali_Nmin_c(0)
                cc_pm_sx_min = PL9_ver(i).z_pali_TXmin_c(0)
                cc_pm_sy_min = PL9_ver(i).z_pali_TYmin_c(0)
                cc_pm_rx_min = PL9_ver(i).z_pali_MXmin_c(0)
                cc_pm_ry_min = PL9_ver(i).z_pali_MYmin_c(0)

                ' The sextet indices come from the same pile 0 and the same quantity as the case
                ' indices above. Each (case, sextet) pair is therefore one combination recorded
                ' together.
                ses_pm_sz_max = PL9_ver(i).z_pali_Nmax_s(0)
                ses_pm_sx_max = PL9_ver(i).z_pali_TXmax_s(0)
                ses_pm_sy_max = PL9_ver(i).z_pali_TYmax_s(0)
                ses_pm_rx_max = PL9_ver(i).z_pali_MXmax_s(0)
                ses_pm_ry_max = PL9_ver(i).z_pali_MYmax_s(0)

                ses_pm_sz_min = PL9_ver(i).z_pali_Nmin_s(0)
                ses_pm_sx_min = PL9_ver(i).z_pali_TXmin_s(0)
                ses_pm_sy_min = PL9_ver(i).z_pali_TYmin_s(0)
                ses_pm_rx_min = PL9_ver(i).z_pali_MXmin_s(0)
                ses_pm_ry_min = PL9_ver(i).z_pali_MYmin_s(0)

                ' `sotto` takes the displacement at the combination of the maximum and `sopra` at
                ' the combination of the minimum. Each pair is printed as "max-combination ~
                ' min-combination", not sorted by value.
                ult_z_pm_sotto = PL9_ver(i).pali_NMax_sz(cc_pm_sz_max, ses_pm_sz_max)
                ' Example: pile 0 reaches its N max in stored case 2, sextet 1, and its N min in
                ' case 0, sextet 3. SZ then prints `pali_NMax_sz(2, 1)` followed by
                ' `pali_Nmin_sz(0, 3)`. The case and sextet numbers themselves do not appear in
                ' this table.
                ult_z_pm_sopra = PL9_ver(i).pali_Nmin_sz(cc_pm_sz_min, ses_pm_sz_min)

                ult_x_pm_sotto = PL9_ver(i).pali_TxMax_sx(cc_pm_sx_max, ses_pm_sx_max)
                ult_x_pm_sopra = PL9_ver(i).pali_Txmin_sx(cc_pm_sx_min, ses_pm_sx_min)

                ult_y_pm_sotto = PL9_ver(i).pali_TyMax_sy(cc_pm_sy_max, ses_pm_sy_max)
                ult_y_pm_sopra = PL9_ver(i).pali_Tymin_sy(cc_pm_sy_min, ses_pm_sy_min)

                ult_rx_pm_sotto = PL9_ver(i).pali_MxMax_rx(cc_pm_rx_max, ses_pm_rx_max)
                ult_rx_pm_sopra = PL9_ver(i).pali_Mxmin_rx(cc_pm_rx_min, ses_pm_rx_min)

                ult_ry_pm_sotto = PL9_ver(i).pali_MyMax_ry(cc_pm_ry_max, ses_pm_ry_max)
                ult_ry_pm_sopra = PL9_ver(i).pali_Mymin_ry(cc_pm_ry_min, ses_pm_ry_min)

                r1_rg = New MideVan.RelTabRiga(tab_plt)

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci("" & (i + 1).ToString)

                r1_cl = New MideVan.RelTabCella(r1_rg)
                ' N2 keeps two decimals with culture-dependent separators. For example, 1234.567
                ' shows as "1,234.57" in English and "1.234,57" in Italian.
                r1_cl.Inserisci(String.Format("{0:N2} ~ {1:N2}", ult_z_pm_sotto, ult_z_pm_sopra), stl_norm_max)

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci(String.Format("{0:N2} ~ {1:N2}", ult_x_pm_sotto, ult_x_pm_sopra), stl_norm_max)

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci(String.Format("{0:N2} ~ {1:N2}", ult_y_pm_sotto, ult_y_pm_sopra), stl_norm_max)

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci(String.Format("{0:N2} ~ {1:N2}", ult_rx_pm_sotto, ult_rx_pm_sopra), stl_norm_max)

                r1_cl = New MideVan.RelTabCella(r1_rg)
                r1_cl.Inserisci(String.Format("{0:N2} ~ {1:N2}", ult_ry_pm_sotto, ult_ry_pm_sopra), stl_norm_max)
            Next

            r1_rg = New MideVan.RelTabRiga(tab_plt)
            r1_cl = New MideVan.RelTabCella(r1_rg)

            ' Span 6, the column count of the displacement table.
            r1_cl.IntervalloColonne = 6
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.RigaDes = False
            r1_cl.Stile.RigaSin = False

            r1_rg = New MideVan.RelTabRiga(tab_plt)
            r1_cl = New MideVan.RelTabCella(r1_rg)

            r1_cl.IntervalloColonne = 6
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.RigaDes = False
            r1_cl.Stile.RigaSin = False
            r1_cl.Inserisci(" spostamenti e rotazioni plinto su pali", stl_std_numeri)

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            'spostamenti verticali vertici
            par_sol_pal = New MideVan.RelEParagrafo(rl)
            ' This heading is a plain-style paragraph, not a title, unlike the other headings of
            ' this block.
            par_sol_pal.Inserisci("Spostamenti verticali dei vertici del plinto su pali.", stl_norm_max)

            par_sol_pal = New MideVan.RelEParagrafo(rl)
            par_sol_pal.Inserisci(" ")

            ' Three columns: point, vertex coordinates and vertical displacement.
            tab_plt = New MideVan.RelETabella(rl)
            r1_rg = New MideVan.RelTabRiga(tab_plt)

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("punto", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("vertice", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("SZ", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_rg = New MideVan.RelTabRiga(tab_plt)

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("maglia", stl_norm_max)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            ' "(x,y)" labels the coordinate cell, whose values are written "x ; y" below.
            r1_cl.Inserisci("(x,y)", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            r1_cl = New MideVan.RelTabCella(r1_rg)
            r1_cl.Inserisci("[cm]", stl_std_numeri)
            r1_cl.StileCrea()
            r1_cl.Stile.RigaSup = False
            r1_cl.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            r1_cl.Stile.SfoColore = Color.LightGray

            ' Same footing filter as the displacement table, so both tables list the same points.
            For i = 0 To PL1_n_plinti - 1
                If Not (PuntoMagliaSuPali(i)) Then Continue For
                ' One row per vertex of the footing. `pali_ced_vert` must hold at least as many
                ' values as `pm_vp` has vertices.
                For j = 0 To PL9_ver(i).pm_vp.Length - 1
                    r1_rg = New MideVan.RelTabRiga(tab_plt)

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    ' The point number is repeated on every vertex row of the footing.
                    r1_cl.Inserisci("" & (i + 1).ToString, stl_norm_max)

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    ' Coordinates use N0, so 125.6 shows as "126". Separators follow the current
                    ' culture.
                    r1_cl.Inserisci(String.Format("{0:N0} ; {1:N0}", PL9_ver(i).pm_vp(j).x, PL9_ver(i).pm_vp(j).y), stl_norm_max)

                    r1_cl = New MideVan.RelTabCella(r1_rg)
                    ' The vertical displacement of vertex `j`, two decimals.
                    r1_cl.Inserisci(String.Format("{0:N2}", PL9_ver(i).pali_ced_vert(j)), stl_norm_max)
                Next
            Next

            ' Spacer and then caption, the same closing pattern as the other tables of this
            ' method.
            r1_rg = New MideVan.RelTabRiga(tab_plt)
            r1_cl = New MideVan.RelTabCella(r1_rg)

            ' Spans the three columns of the vertex table.
            r1_cl.IntervalloColonne = 3
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.RigaDes = False
            r1_cl.Stile.RigaSin = False

            r1_rg = New MideVan.RelTabRiga(tab_plt)
            r1_cl = New MideVan.RelTabCella(r1_rg)

            r1_cl.IntervalloColonne = 3
            r1_cl.StileCrea()
            r1_cl.Stile.RigaInf = False
            r1_cl.Stile.RigaDes = False
            r1_cl.Stile.RigaSin = False
            ' The caption text is the last element this method adds, and no spacing paragraph
            ' follows the vertex table.
            r1_cl.Inserisci(" spostamenti verticali dei vertici dei plinti su pali.", stl_std_numeri)
        End If

    End Sub

End Module

' Builds the materials chapter of the report in rl: a bold bilingual title, a two-row table of
' material properties and, for a_ca walls only, three exposure-class paragraphs. The wall type in
' ESG1_tipo decides which material columns exist. NOR_nor decides whether each value is read from
' the MAT1_EC_* or the MAT1_NTC_* module-level fields. The first table row holds gray header cells
' and the second holds one data cell per header, in the same order, so both rows must test the
' same wall-type and footing flags. Every label is passed to lin_txt_ together with the language
' code lc.
Namespace TorreVik
Partial Module Relazione

    ''' <summary>
    ''' Appends content to rl in this order: a blank paragraph, the title, another blank paragraph,
    ''' the material table and, for a_ca walls, the exposure paragraphs. It returns nothing and
    ''' reads every value from module-level fields, so those fields must be filled before the call.
    ''' lc is passed unchanged to each lin_txt_ call.
    ''' </summary>
    Friend Sub Cap_Materiali(ByVal rl As MideVan.RelRelazione, ByVal lc As String)

        ' Style for the plain text parts of the data cells, with CarAltezza set to 8. The header
        ' labels and the tieback heading use stl_gras instead.
        Dim stl_nrm As New MideVan.RelStileTes
        stl_nrm.CarAltezza = 8

        Dim stl_ntab As New MideVan.RelStileTes

        ' Bold style given to the header labels and to the tieback heading.
        Dim stl_gras As New MideVan.RelStileTes
        stl_gras.Grassetto = True

        Dim stl_corsiv As New MideVan.RelStileTes
        stl_corsiv.Corsivo = True

        Dim stl_cors_10 As New MideVan.RelStileTes
        stl_cors_10.Corsivo = True


        Dim unz As MideVan.UMisConvenzioni = MideVan.UMisConvenzioni.Predefinito
        Dim uni_ini As MideVan.UMis.OpzTesto = MideVan.UMis.OpzTesto.Predefinito


        Dim par As MideVan.RelEParagrafo

        Dim tes As MideVan.RelTesto
        Dim tab As MideVan.RelETabella
        Dim tbr As MideVan.RelTabRiga
        Dim tbc As MideVan.RelTabCella

        ' riga vuota
        par = New MideVan.RelEParagrafo(rl)
        ' A paragraph holding only a space serves as an empty line. The same device separates the
        ' title from the table below.
        par.Inserisci(" ")

        par = New MideVan.RelEParagrafo(rl)
        ' The title is a RelTesto rather than plain text so it can carry its own Stile. StileCrea
        ' is called before Stile is set to bold, the same order the header cells follow below.
        tes = New MideVan.RelTesto(lin_txt_("- Caratteristiche dei materiali:", "- Mechanical properties of materials:", lc))
        tes.StileCrea()
        tes.Stile.Grassetto = True
        par.Inserisci(tes)

        ' riga vuota
        par = New MideVan.RelEParagrafo(rl)
        par.Inserisci(" ")


        ' A single table holds all materials. Its columns are not declared: they come from the
        ' cells added to each RelTabRiga, so the header row and the data row must add cells in the
        ' same order and count.
        tab = New MideVan.RelETabella(rl)

        ' linea = riga + cella per ogni colonna

        tbr = New MideVan.RelTabRiga(tab)

        ' Header row, masonry part, added for a_muratura and a_fusmur_fonca walls. The footing
        ' flag of the active normative chooses between one Muratura column and a stem/footing
        ' pair. For example, under EC with MAT1_EC_pie_usa_fnd True, two gray cells are added
        ' here.
        If ESG1_tipo = Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
            Dim usa_fnd As Boolean = False
            ' Any NOR_nor other than EC reads the NTC fields. The same split is repeated for every
            ' value in the method.
            If NOR_nor = NormativaUsata.EC Then
                usa_fnd = MAT1_EC_pie_usa_fnd
            Else
                usa_fnd = MAT1_NTC_pie_usa_fnd
            End If

            If usa_fnd = False Then
                tbc = New MideVan.RelTabCella(tbr)
                tbc.StileCrea()
                ' Each header cell gets a LightGray background through its own Stile, which
                ' StileCrea creates first.
                tbc.Stile.SfoColore = Drawing.Color.LightGray
                tbc.Inserisci(lin_txt_("Muratura", "Masonry", lc), stl_gras)
            Else
                tbc = New MideVan.RelTabCella(tbr)
                tbc.StileCrea()
                tbc.Stile.SfoColore = Drawing.Color.LightGray
                ' Stem and footing headers. In this case the data row adds a stem cell and then a
                ' footing cell, in that order.
                tbc.Inserisci(lin_txt_("Muratura Fusto", "Masonry, stem", lc), stl_gras)

                tbc = New MideVan.RelTabCella(tbr)
                tbc.StileCrea()
                tbc.Stile.SfoColore = Drawing.Color.LightGray
                tbc.Inserisci(lin_txt_("Muratura Fondazione", "Masonry, footing", lc), stl_gras)

            End If
        End If

        ' Header row, concrete part, added for a_ca and a_fusmur_fonca walls. It mirrors the
        ' masonry logic using the cls footing flag, then always adds the Acciaio column. Worked
        ' case: a_fusmur_fonca under EC, pie flag True and cls flag False gives Masonry stem,
        ' Masonry footing, Concrete and Rebar steel, which is four columns.
        If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
            Dim usa_fnd As Boolean = False
            If NOR_nor = NormativaUsata.EC Then
                usa_fnd = MAT1_EC_cls_usa_fnd
            Else
                usa_fnd = MAT1_NTC_cls_usa_fnd
            End If

            If usa_fnd = False Then
                tbc = New MideVan.RelTabCella(tbr)
                tbc.StileCrea()
                tbc.Stile.SfoColore = Drawing.Color.LightGray
                tbc.Inserisci(lin_txt_("Calcestruzzo", "Concrete", lc), stl_gras)
            Else
                tbc = New MideVan.RelTabCella(tbr)
                tbc.StileCrea()
                tbc.Stile.SfoColore = Drawing.Color.LightGray
                tbc.Inserisci(lin_txt_("Calcestruzzo Fusto", "Concrete, stem", lc), stl_gras)

                tbc = New MideVan.RelTabCella(tbr)
                tbc.StileCrea()
                tbc.Stile.SfoColore = Drawing.Color.LightGray
                tbc.Inserisci(lin_txt_("Calcestruzzo Fondazione", "Concrete, footing", lc), stl_gras)

            End If

            ' The steel column is added once, whether or not the concrete footing has its own
            ' column, so it always ends the concrete part of the row.
            tbc = New MideVan.RelTabCella(tbr)
            tbc.StileCrea()
            tbc.Stile.SfoColore = Drawing.Color.LightGray
            tbc.Inserisci(lin_txt_("Acciaio", "Rebar steel", lc), stl_gras)

        End If


        ' uso le stesse colonne anche per le successive linee
        ' inserisco tante righe quante necessarie

        ' ATTENZIONE ordine inserimento: orizzontale, poi verticali

        ' riga dati


        tbr = New MideVan.RelTabRiga(tab)


        ' Data row, masonry stem cell. This cell and the optional footing cell below must line up
        ' with the header cells added above for the same flags.
        If ESG1_tipo = Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then

            tbc = New MideVan.RelTabCella(tbr)
            If NOR_nor = NormativaUsata.EC Then
                ' The description is written only when the text is neither Nothing nor empty. When
                ' it is skipped, the cell opens with the ACapo line break below.
                If String.IsNullOrEmpty(MAT1_EC_pie_descr) = False Then
                    tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MAT1_EC_pie_descr, stl_nrm)
                End If
            Else
                If String.IsNullOrEmpty(MAT1_NTC_pie_descr) = False Then
                    tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MAT1_NTC_pie_descr, stl_nrm)
                End If
            End If

            tbc.ACapo()
            ' Each symbol is assembled from pieces: the base letter in stl_nrm, the index as a
            ' separate Pedice fragment, then the value and unit in stl_nrm.
            tbc.Inserisci("- f", stl_nrm)
            tbc.Inserisci("k", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                ' Numbers joined with & use their default string form in the current culture. The
                ' E line further down is instead fixed to one decimal.
                tbc.Inserisci(" = " & MAT1_EC_pie_fk & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_pie_fk & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- f", stl_nrm)
            tbc.Inserisci("vk0,i", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_pie_fvk0i & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_pie_fvk0i & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            ' The letter is inserted with the Greco character type and the i index as Pedice.
            ' Together with the e line below, this shows the inner and outer values as a pair.
            tbc.Inserisci("m", MideVan.RelStileTes.RelCarTipo.Greco)
            tbc.Inserisci("i", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_pie_mui, stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_pie_mui, stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- f", stl_nrm)
            tbc.Inserisci("vk0,e", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_pie_fvk0e & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_pie_fvk0e & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("m", MideVan.RelStileTes.RelCarTipo.Greco)
            tbc.Inserisci("e", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_pie_mue, stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_pie_mue, stl_nrm)
            End If

            tbc.ACapo()
            If NOR_nor = NormativaUsata.EC Then
                ' {0:0.0} rounds to one decimal, so 31475.84 prints as 31475.8. The decimal
                ' separator comes from the current culture.
                tbc.Inserisci("- E = " & String.Format("{0:0.0}", MAT1_EC_pie_E) & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci("- E = " & String.Format("{0:0.0}", MAT1_NTC_pie_E) & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            ' The gamma lines insert the Greco letter first. The m and the static or seismic note
            ' follow as plain stl_nrm text inside the bilingual label, not as Pedice.
            tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(lin_txt_("m (statico) = ", "m (static) = ", lc) & MAT1_EC_pie_gammaM, stl_nrm)
            Else
                tbc.Inserisci(lin_txt_("m (statico) = ", "m (static) = ", lc) & MAT1_NTC_pie_gammaM, stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(lin_txt_("m (sismico) = ", "m (seismic) = ", lc) & MAT1_EC_pie_gammaMs, stl_nrm)
            Else
                tbc.Inserisci(lin_txt_("m (sismico) = ", "m (seismic) = ", lc) & MAT1_NTC_pie_gammaMs, stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
            If NOR_nor = NormativaUsata.EC Then
                ' Unit weight is shown in daN/cmc, while the strengths and moduli in this table
                ' use daN/cmq.
                tbc.Inserisci(lin_txt_(" (p.vol.) = ", " (unit wt.) = ", lc) & MAT1_EC_pie_gamma & " daN/cmc", stl_nrm)
            Else
                tbc.Inserisci(lin_txt_(" (p.vol.) = ", " (unit wt.) = ", lc) & MAT1_NTC_pie_gamma & " daN/cmc", stl_nrm)
            End If


            ' The masonry footing flag is read again here and must give the same answer as in the
            ' header row. Otherwise a footing cell would be missing or would shift the following
            ' data under the wrong heading.
            Dim usa_fnd As Boolean = False
            If NOR_nor = NormativaUsata.EC Then
                usa_fnd = MAT1_EC_pie_usa_fnd
            Else
                usa_fnd = MAT1_NTC_pie_usa_fnd
            End If

            ' Masonry footing cell. It shows a single fvk0 and a single Greco m value instead of
            ' the inner and outer pairs of the stem cell.
            If usa_fnd = True Then

                tbc = New MideVan.RelTabCella(tbr)
                If NOR_nor = NormativaUsata.EC Then
                    If String.IsNullOrEmpty(MAT1_EC_pie_descr_fnd) = False Then
                        tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MAT1_EC_pie_descr_fnd, stl_nrm)
                    End If
                Else
                    If String.IsNullOrEmpty(MAT1_NTC_pie_descr_fnd) = False Then
                        tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MAT1_NTC_pie_descr_fnd, stl_nrm)
                    End If

                End If

                tbc.ACapo()
                tbc.Inserisci("- f", stl_nrm)
                tbc.Inserisci("k", MideVan.RelStileTes.RelPosTesto.Pedice)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & MAT1_EC_pie_fk_fnd & " daN/cmq", stl_nrm)
                Else
                    tbc.Inserisci(" = " & MAT1_NTC_pie_fk_fnd & " daN/cmq", stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- f", stl_nrm)
                tbc.Inserisci("vk0", MideVan.RelStileTes.RelPosTesto.Pedice)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & MAT1_EC_pie_fvk0_fnd & " daN/cmq", stl_nrm)
                Else
                    tbc.Inserisci(" = " & MAT1_NTC_pie_fvk0_fnd & " daN/cmq", stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- ", stl_nrm)
                tbc.Inserisci("m", MideVan.RelStileTes.RelCarTipo.Greco)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & MAT1_EC_pie_mu_fnd, stl_nrm)
                Else
                    tbc.Inserisci(" = " & MAT1_NTC_pie_mu_fnd, stl_nrm)
                End If

                tbc.ACapo()
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci("- E = " & String.Format("{0:0.0}", MAT1_EC_pie_E_fnd) & " daN/cmq", stl_nrm)
                Else
                    tbc.Inserisci("- E = " & String.Format("{0:0.0}", MAT1_NTC_pie_E_fnd) & " daN/cmq", stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- ", stl_nrm)
                tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(lin_txt_("m (statico) = ", "m (static) = ", lc) & MAT1_EC_pie_gammaM_fnd, stl_nrm)
                Else
                    tbc.Inserisci(lin_txt_("m (statico) = ", "m (static) = ", lc) & MAT1_NTC_pie_gammaM_fnd, stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- ", stl_nrm)
                tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(lin_txt_("m (sismico) = ", "m (seismic) = ", lc) & MAT1_EC_pie_gammaMs_fnd, stl_nrm)
                Else
                    tbc.Inserisci(lin_txt_("m (sismico) = ", "m (seismic) = ", lc) & MAT1_NTC_pie_gammaMs_fnd, stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- ", stl_nrm)
                tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(lin_txt_(" (p.vol.) = ", " (unit wt.) = ", lc) & MAT1_EC_pie_gamma_fnd & " daN/cmc", stl_nrm)
                Else
                    tbc.Inserisci(lin_txt_(" (p.vol.) = ", " (unit wt.) = ", lc) & MAT1_NTC_pie_gamma_fnd & " daN/cmc", stl_nrm)
                End If

            End If


        End If


        ' Data row, concrete part: a stem cell, an optional footing cell and the steel cell, in
        ' the same order as the header row for these wall types.
        If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then

            tbc = New MideVan.RelTabCella(tbr)

            If NOR_nor = NormativaUsata.EC Then
                ' Enum.GetValues returns the ClasseCLS values sorted by value, and GetValue treats
                ' MAT1_EC_cls_tipoCls as a zero-based position in that array, so 2 selects the
                ' third class. A position outside the array throws IndexOutOfRangeException. The
                ' selected value is passed to ClsNome, which supplies the printed name.
                Dim arr_cls As Array = System.Enum.GetValues(GetType(MideVan.NorEC2p1v2010.ClasseCLS))
                tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MideVan.NorEC2p1v2010.ClsNome(arr_cls.GetValue(MAT1_EC_cls_tipoCls)), stl_nrm)
            Else
                ' The NTC branch performs the same lookup on NorNTC14gen08.ClasseCLS, so here the
                ' stored position indexes that list rather than the EC list.
                Dim arr_cls As Array = System.Enum.GetValues(GetType(MideVan.NorNTC14gen08.ClasseCLS))
                tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MideVan.NorNTC14gen08.ClsNome(arr_cls.GetValue(MAT1_NTC_cls_tipoCls)), stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- f", stl_nrm)
            tbc.Inserisci("ck", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_cls_fck & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_cls_fck & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
            tbc.Inserisci("c", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_cls_gammac, stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_cls_gammac, stl_nrm)
            End If

            ' fcd and Ecm are rounded to one decimal with {0:0.0}, while fck and gammac are
            ' printed in their default form.
            tbc.ACapo()
            tbc.Inserisci("- f", stl_nrm)
            tbc.Inserisci("cd", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & String.Format("{0:0.0}", MAT1_EC_cls_fcd) & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & String.Format("{0:0.0}", MAT1_NTC_cls_fcd) & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- E", stl_nrm)
            tbc.Inserisci("cm", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & String.Format("{0:0.0}", MAT1_EC_cls_E) & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & String.Format("{0:0.0}", MAT1_NTC_cls_E) & " daN/cmq", stl_nrm)
            End If


            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("a", MideVan.RelStileTes.RelCarTipo.Greco)
            tbc.Inserisci("cc", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_cls_alfacc, stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_cls_alfacc, stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("e", MideVan.RelStileTes.RelCarTipo.Greco)
            tbc.Inserisci("c2", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                ' {0:N4} prints four decimals with group separators, so 0.002 becomes 0.0020. The
                ' % sign is appended as text only; the N format does not scale the value.
                tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_EC_cls_epsilonC2) & " %", stl_nrm)
            Else
                tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_NTC_cls_epsilonC2) & " %", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("e", MideVan.RelStileTes.RelCarTipo.Greco)
            tbc.Inserisci("cu2", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_EC_cls_epsilonCu2) & " %", stl_nrm)
            Else
                tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_NTC_cls_epsilonCu2) & " %", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(lin_txt_(" (p.vol.) = ", " (unit wt.) = ", lc) & MAT1_EC_cls_gamma & " daN/cmc", stl_nrm)
            Else
                tbc.Inserisci(lin_txt_(" (p.vol.) = ", " (unit wt.) = ", lc) & MAT1_NTC_cls_gamma & " daN/cmc", stl_nrm)
            End If

            ' The concrete footing flag is read again and must match the header decision, as with
            ' masonry.
            Dim usa_fnd As Boolean = False
            If NOR_nor = NormativaUsata.EC Then
                usa_fnd = MAT1_EC_cls_usa_fnd
            Else
                usa_fnd = MAT1_NTC_cls_usa_fnd
            End If


            If usa_fnd = True Then

                ' Concrete footing cell. It repeats the lines of the stem cell, reading the *_fnd
                ' fields.
                tbc = New MideVan.RelTabCella(tbr)

                If NOR_nor = NormativaUsata.EC Then
                    Dim arr_cls As Array = System.Enum.GetValues(GetType(MideVan.NorEC2p1v2010.ClasseCLS))
                    ' This label passes through lin_txt_ like the stem label.
                    tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MideVan.NorEC2p1v2010.ClsNome(arr_cls.GetValue(MAT1_EC_cls_tipoCls_fnd)), stl_nrm)
                Else
                    Dim arr_cls As Array = System.Enum.GetValues(GetType(MideVan.NorNTC14gen08.ClasseCLS))
                    tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MideVan.NorNTC14gen08.ClsNome(arr_cls.GetValue(MAT1_NTC_cls_tipoCls_fnd)), stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- f", stl_nrm)
                tbc.Inserisci("ck", MideVan.RelStileTes.RelPosTesto.Pedice)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & MAT1_EC_cls_fck_fnd & " daN/cmq", stl_nrm)
                Else
                    tbc.Inserisci(" = " & MAT1_NTC_cls_fck_fnd & " daN/cmq", stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- ", stl_nrm)
                tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
                tbc.Inserisci("c", MideVan.RelStileTes.RelPosTesto.Pedice)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & MAT1_EC_cls_gammac_fnd, stl_nrm)
                Else
                    tbc.Inserisci(" = " & MAT1_NTC_cls_gammac_fnd, stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- f", stl_nrm)
                tbc.Inserisci("cd", MideVan.RelStileTes.RelPosTesto.Pedice)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & String.Format("{0:0.0}", MAT1_EC_cls_fcd_fnd) & " daN/cmq", stl_nrm)
                Else
                    tbc.Inserisci(" = " & String.Format("{0:0.0}", MAT1_NTC_cls_fcd_fnd) & " daN/cmq", stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- E", stl_nrm)
                tbc.Inserisci("cm", MideVan.RelStileTes.RelPosTesto.Pedice)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & String.Format("{0:0.0}", MAT1_EC_cls_E_fnd) & " daN/cmq", stl_nrm)
                Else
                    tbc.Inserisci(" = " & String.Format("{0:0.0}", MAT1_NTC_cls_E_fnd) & " daN/cmq", stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- ", stl_nrm)
                tbc.Inserisci("a", MideVan.RelStileTes.RelCarTipo.Greco)
                tbc.Inserisci("cc", MideVan.RelStileTes.RelPosTesto.Pedice)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & MAT1_EC_cls_alfacc_fnd, stl_nrm)
                Else
                    tbc.Inserisci(" = " & MAT1_NTC_cls_alfacc_fnd, stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- ", stl_nrm)
                tbc.Inserisci("e", MideVan.RelStileTes.RelCarTipo.Greco)
                tbc.Inserisci("c2", MideVan.RelStileTes.RelPosTesto.Pedice)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_EC_cls_epsilonC2_fnd) & " %", stl_nrm)
                Else
                    tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_NTC_cls_epsilonC2_fnd) & " %", stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- ", stl_nrm)
                tbc.Inserisci("e", MideVan.RelStileTes.RelCarTipo.Greco)
                tbc.Inserisci("cu2", MideVan.RelStileTes.RelPosTesto.Pedice)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_EC_cls_epsilonCu2_fnd) & " %", stl_nrm)
                Else
                    tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_NTC_cls_epsilonCu2_fnd) & " %", stl_nrm)
                End If

                tbc.ACapo()
                tbc.Inserisci("- ", stl_nrm)
                tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
                If NOR_nor = NormativaUsata.EC Then
                    tbc.Inserisci(lin_txt_(" (p.vol.) = ", " (unit wt.) = ", lc) & MAT1_EC_cls_gamma_fnd & " daN/cmc", stl_nrm)
                Else
                    tbc.Inserisci(lin_txt_(" (p.vol.) = ", " (unit wt.) = ", lc) & MAT1_NTC_cls_gamma_fnd & " daN/cmc", stl_nrm)
                End If

            End If

            ' Steel cell, created after the optional concrete footing cell so it stays under the
            ' Rebar steel header. Its description is printed even when empty, and here E comes
            ' before fyk.
            tbc = New MideVan.RelTabCella(tbr)

            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MAT1_EC_acc_descr, stl_nrm)
                tbc.ACapo()
                tbc.Inserisci("- E = " & MAT1_EC_acc_E & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(lin_txt_("- Descrizione = ", "- Description = ", lc) & MAT1_NTC_acc_descr, stl_nrm)
                tbc.ACapo()
                tbc.Inserisci("- E = " & MAT1_NTC_acc_E & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- f", stl_nrm)
            tbc.Inserisci("yk", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_acc_fyk & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_acc_fyk & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- f", stl_nrm)
            tbc.Inserisci("tk", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_acc_ftk & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_acc_ftk & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("e", MideVan.RelStileTes.RelCarTipo.Greco)
            tbc.Inserisci("yd", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                ' The epsilon yd and ud strains use the same four-decimal N4 format as the
                ' concrete strains.
                tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_EC_acc_epsilonYD) & " %", stl_nrm)
            Else
                tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_NTC_acc_epsilonYD) & " %", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("e", MideVan.RelStileTes.RelCarTipo.Greco)
            tbc.Inserisci("ud", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_EC_acc_epsilonUD) & " %", stl_nrm)
            Else
                tbc.Inserisci(" = " & String.Format("{0:N4}", MAT1_NTC_acc_epsilonUD) & " %", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- ", stl_nrm)
            tbc.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
            tbc.Inserisci("s", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & MAT1_EC_acc_gammaS, stl_nrm)
            Else
                tbc.Inserisci(" = " & MAT1_NTC_acc_gammaS, stl_nrm)
            End If


            tbc.ACapo()
            tbc.Inserisci("- f", stl_nrm)
            tbc.Inserisci("yd", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                ' {0:N1} gives one decimal with group separators. For example, 3913.04 prints as
                ' 3,913.0 under a culture that groups with commas.
                tbc.Inserisci(" = " & String.Format("{0:N1}", MAT1_EC_acc_fyd) & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & String.Format("{0:N1}", MAT1_NTC_acc_fyd) & " daN/cmq", stl_nrm)
            End If

            tbc.ACapo()
            tbc.Inserisci("- f", stl_nrm)
            tbc.Inserisci("ud", MideVan.RelStileTes.RelPosTesto.Pedice)
            If NOR_nor = NormativaUsata.EC Then
                tbc.Inserisci(" = " & String.Format("{0:N1}", MAT1_EC_acc_fud) & " daN/cmq", stl_nrm)
            Else
                tbc.Inserisci(" = " & String.Format("{0:N1}", MAT1_NTC_acc_fud) & " daN/cmq", stl_nrm)
            End If

            ' When ESG1_tirt_si is True, the tieback steel data are appended to the same steel
            ' cell under a bold heading, so no extra column or header is needed. This block runs
            ' only for wall types that include concrete.
            If ESG1_tirt_si = True Then

                tbc.ACapo()
                tbc.Inserisci(lin_txt_("- Acciaio tiranti: ", "- Tieback steel: ", lc), stl_gras)

                tbc.ACapo()
                If NOR_nor = NormativaUsata.EC Then
                    ' {0:0} rounds to a whole number, so 4500.6 prints as 4501. The stress used in
                    ' the checks is followed by MAT1_EC_tirt_Tmax_usato_molt in parentheses,
                    ' printed with its plain ToString.
                    tbc.Inserisci(lin_txt_("- tensione massima = ", "- ultimate strength = ", lc) & String.Format("{0:0}", MAT1_EC_tirt_Tmax) & " daN/cmq", stl_nrm)
                    tbc.ACapo()
                    tbc.Inserisci(lin_txt_("- tensione rif. verifiche = ", "- max allowable strength = ", lc) & String.Format("{0:0}", MAT1_EC_tirt_Tmax_usato) & " daN/cmq (" & MAT1_EC_tirt_Tmax_usato_molt.ToString & ")", stl_nrm)
                    tbc.ACapo()
                    tbc.Inserisci(lin_txt_("- modulo elastico = ", "- modulus of elasticity = ", lc) & String.Format("{0:0}", MAT1_EC_tirt_E) & " daN/cmq", stl_nrm)
                Else
                    tbc.Inserisci(lin_txt_("- tensione massima = ", "- ultimate strength = ", lc) & String.Format("{0:0}", MAT1_NTC_tirt_Tmax) & " daN/cmq", stl_nrm)
                    tbc.ACapo()
                    tbc.Inserisci(lin_txt_("- tensione rif. verifiche = ", "- max allowable strength = ", lc) & String.Format("{0:0}", MAT1_NTC_tirt_Tmax_usato) & " daN/cmq (" & MAT1_NTC_tirt_Tmax_usato_molt.ToString & ")", stl_nrm)
                    tbc.ACapo()
                    tbc.Inserisci(lin_txt_("- modulo elastico = ", "- modulus of elasticity = ", lc) & String.Format("{0:0}", MAT1_NTC_tirt_E) & " daN/cmq", stl_nrm)

                End If

            End If

        End If

        ' 22.4.27   condizionii ambientali ...
        If ESG1_tipo = Tipo_Muro.a_ca Then


            ' Exposure classes are written after the table as separate paragraphs, and only for
            ' a_ca walls; a_fusmur_fonca walls do not get them. Each paragraph holds a space, then
            ' the bilingual label, then the stored class passed through the two-argument lin_txt_
            ' with lc, then a closing period.
            If NOR_nor = NormativaUsata.EC Then

                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci(" ")
                par.Inserisci(lin_txt_("Condizioni ambientali (fusto, monte) = ", "Exposure class (stem, back) = ", lc) & lin_txt_(MAT1_EC_gen_CondAmb_fm, lc) & ".")

                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci(" ")
                par.Inserisci(lin_txt_("Condizioni ambientali (fusto, valle) = ", "Exposure class (stem, front) = ", lc) & lin_txt_(MAT1_EC_gen_CondAmb_fv, lc) & ".")

                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci(" ")
                par.Inserisci(lin_txt_("Condizioni ambientali (fondazione) = ", "Exposure class (footing) = ", lc) & lin_txt_(MAT1_EC_gen_CondAmb_fo, lc) & ".")


            Else

                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci(" ")
                ' The NTC branch writes the same three paragraphs, for back stem, front stem and
                ' footing, from the MAT1_NTC_gen_CondAmb fields.
                par.Inserisci(lin_txt_("Condizioni ambientali (fusto, monte) = ", "Exposure class (stem, back)  = ", lc) & lin_txt_(MAT1_NTC_gen_CondAmb_fm, lc) & ".")

                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci(" ")
                par.Inserisci(lin_txt_("Condizioni ambientali (fusto, valle) = ", "Exposure class (stem, front)  = ", lc) & lin_txt_(MAT1_NTC_gen_CondAmb_fv, lc) & ".")

                par = New MideVan.RelEParagrafo(rl)
                par.Inserisci(" ")
                par.Inserisci(lin_txt_("Condizioni ambientali (fondazione) = ", "Exposure class (footing)  = ", lc) & lin_txt_(MAT1_NTC_gen_CondAmb_fo, lc) & ".")

            End If

        End If

    End Sub

End Module
End Namespace

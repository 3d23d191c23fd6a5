Imports MideVan.UMis
Imports MideVan

Partial Module ModuloRelazione

#Region "METODO: Capitolo_5"
    ''' <summary>
    ''' Writes the chapter that names the verification method and lists the materials used. Only one
    ''' branch runs. DM is tested first, then Eurocode, then NTC, so if more than one PL5 flag is
    ''' true, the earlier one wins. When none of the three is true, the chapter holds only the title
    ''' and the blank paragraphs written before the branches.
    ''' </summary>
    Public Sub Capitolo_5(ByVal rl As MideVan.RelRelazione)
        ' Each New RelEParagrafo(rl) starts a new paragraph object, and par and tes are reused for
        ' every line of the chapter. The earlier object is not referenced again here, so any text
        ' meant for a paragraph has to be inserted before par is assigned the next one.
        Dim par As RelEParagrafo
        Dim tes As RelTesto
        Dim ctrlTit As RelETitolo
        Dim numcap As Integer = 0
        Dim stile_norm As New MideVan.RelStileTes
        stile_norm.CarAltezza = 8
        ' stile_tabella is created with no property set. The same instance is passed to nearly
        ' every value line in all three branches, so a property set on it here would change the
        ' look of all those lines at once.
        Dim stile_tabella As New RelStileTes
        Dim stile_rosso As New RelStileTes
        stile_rosso.CarColore = Color.Red
        Dim stile_verde As New RelStileTes
        stile_verde.CarColore = Color.Green
        Dim unita As UMisConvenzioni = UMisConvenzioni.Predefinito()
        Dim opzTesto As OpzTesto = OpzTesto.Predefinito

        ctrlTit = New RelETitolo(" - Tipo di verifica scelta - Caratteristiche materiali.", 1, rl)
        numcap = numcap + 1

        ' These two single-space paragraphs run before any flag test. In the DM variants the intro
        ' sentence is followed by one more blank paragraph before the first heading, while the
        ' Eurocode and NTC branches add two, so the gap above the first concrete heading differs
        ' by branch.
        par = New RelEParagrafo(rl)
        par.Inserisci(" ")

        '***** caratteristiche materiali

        par = New RelEParagrafo(rl)
        par.Inserisci(" ")

        ' Inside the DM branch, allowable stress is tested before limit states. With both PL4_DM
        ' flags true, the chapter reports allowable stress. The punching note further down sits
        ' outside this inner If, so it is still written when the method falls through to "not
        ' defined".
        If PL5_DM_ok = True Then    'dm
            If PL4_DM_TA_ok = True Then
                par = New RelEParagrafo(rl)
                ' A doubled quote inside a VB string produces one literal quote, so the method
                ' name appears between quote marks in the report.
                par.Inserisci(" La verifica viene condotta con il metodo delle "" TENSIONI AMMISSIBILI "", con le seguenti caratteristiche dei materiali: ")

                ' Paragraphs holding a single space act as blank lines between the intro sentence
                ' and the material blocks.
                par = New RelEParagrafo(rl)
                par.Inserisci(" ")

                par = New RelEParagrafo(rl)
                tes = New RelTesto("- Calcestruzzo in Opera: ")
                ' Every heading in this method calls StileCrea before it sets Grassetto on Stile.
                ' Keep that order when adding another heading.
                tes.StileCrea()
                tes.Stile.Grassetto = True
                ' The heading goes in as a styled RelTesto object through the one-argument
                ' Inserisci. Values use the string-plus-style call, and each heading and each
                ' value line is its own paragraph.
                par.Inserisci(tes)

                par = New RelEParagrafo(rl)
                ' Values joined with & are converted using the current culture and have no fixed
                ' decimals. So 0.85 prints as "0,85" under an Italian culture, and a computed
                ' double can show all its digits. The unit labels are fixed text, and the values
                ' are printed as stored with no conversion.
                par.Inserisci(" Rck = " & PL4_DM_cls_Rck(0), stile_tabella)

                ' The & operator turns Nothing into an empty string. So if PL4_DM_cls_descr(0)
                ' holds Nothing, the line prints " Descrizione = " with nothing after it instead
                ' of throwing.
                par = New RelEParagrafo(rl)
                par.Inserisci(" Descrizione = " & PL4_DM_cls_descr(0), stile_tabella)

                par = New RelEParagrafo(rl)
                ' Alpha termica is joined raw and has no unit text. If the field is a Double, a
                ' small coefficient such as 0.00001 uses the default string and prints as "1E-05",
                ' not as a fixed-point number.
                par.Inserisci(" Alpha termica = " & PL4_DM_cls_alphaT(0), stile_tabella)

                par = New RelEParagrafo(rl)
                ' Unit weight is joined raw next to the fixed label daN/cmc. A stored 2500 prints
                ' as "2500 daN/cmc" with no decimals or group separator, unlike the N3-formatted E
                ' line below.
                par.Inserisci(" Gamma (p,sp) = " & PL4_DM_cls_gamma(0) & " daN/cmc", stile_tabella)

                par = New RelEParagrafo(rl)
                ' N3 uses the current culture's group separator and three decimals. E = 300000
                ' prints as "300,000.000" under en-US and as "300.000,000" under it-IT.
                par.Inserisci(" E = " & String.Format("{0:N3}", PL4_DM_cls_E(0)) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Sigma amm. = " & PL4_DM_cls_sigmaAmm(0) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                ' The in-situ tau values use N2, while the super magrone and bicchiere blocks use
                ' N3. Under en-US a tau of 6 prints as "6.00" here and as "6.000" in those blocks.
                par.Inserisci(" Tau c0 = " & String.Format("{0:N2}", PL4_DM_cls_tauC0(0)) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                ' Tau c1 is read from its own array at the same index as tau c0 and formatted the
                ' same way for this concrete.
                par.Inserisci(" Tau c1 = " & String.Format("{0:N2}", PL4_DM_cls_tauC1(0)) & " daN/cmq", stile_tabella)

                ' Material arrays are indexed as 0 = in-situ concrete, 1 = super magrone, 2 =
                ' bicchiere. When PL4_clsUguale is True, only index 0 is read and printed. When it
                ' is False, all three indices are read, so each PL4_DM_cls array needs at least
                ' three elements or an IndexOutOfRangeException is thrown.
                If PL4_clsUguale = False Then

                    ' This blank paragraph is inside the If, so it appears only when the extra
                    ' concrete blocks do. It separates the super magrone heading from the in-situ
                    ' tau c1 line.
                    par = New RelEParagrafo(rl)
                    par.Inserisci(" ")

                    par = New RelEParagrafo(rl)
                    ' This block and the bicchiere block repeat the in-situ lines with index 1 and
                    ' index 2. A field added to one concrete block has to be added to the other
                    ' two as well, or the three lists will no longer line up in the report.
                    tes = New RelTesto("- Calcestruzzo Super Magrone: ")
                    tes.StileCrea()
                    tes.Stile.Grassetto = True
                    par.Inserisci(tes)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Rck = " & PL4_DM_cls_Rck(1), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Descrizione = " & PL4_DM_cls_descr(1), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Alpha termica = " & PL4_DM_cls_alphaT(1), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Gamma (p,sp) = " & PL4_DM_cls_gamma(1) & " daN/cmc", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" E = " & String.Format("{0:N3}", PL4_DM_cls_E(1)) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Sigma amm. = " & PL4_DM_cls_sigmaAmm(1) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Tau c0 = " & String.Format("{0:N3}", PL4_DM_cls_tauC0(1)) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Tau c1 = " & String.Format("{0:N3}", PL4_DM_cls_tauC1(1)) & " daN/cmq", stile_tabella)


                    ' The second blank paragraph between the super magrone and bicchiere blocks is
                    ' also inside the If. It disappears together with both blocks when
                    ' PL4_clsUguale is True.
                    par = New RelEParagrafo(rl)
                    par.Inserisci(" ")

                    par = New RelEParagrafo(rl)
                    tes = New RelTesto("- Calcestruzzo Bicchiere: ")
                    tes.StileCrea()
                    tes.Stile.Grassetto = True
                    par.Inserisci(tes)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Rck = " & PL4_DM_cls_Rck(2), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Descrizione = " & PL4_DM_cls_descr(2), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Alpha termica = " & PL4_DM_cls_alphaT(2), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Gamma (p,sp) = " & PL4_DM_cls_gamma(2) & " daN/cmc", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" E = " & String.Format("{0:N3}", PL4_DM_cls_E(2)) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Sigma amm. = " & PL4_DM_cls_sigmaAmm(2) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Tau c0 = " & String.Format("{0:N3}", PL4_DM_cls_tauC0(2)) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    ' This is the last bicchiere line. Index 2 is the highest index this method
                    ' reads from any material array, in any branch.
                    par.Inserisci(" Tau c1 = " & String.Format("{0:N3}", PL4_DM_cls_tauC1(2)) & " daN/cmq", stile_tabella)

                End If

                ' This blank line and the steel block run in both PL4_clsUguale cases. With
                ' PL4_clsUguale True, the steel heading follows the in-situ tau c1 line after this
                ' single blank paragraph.
                par = New RelEParagrafo(rl)
                par.Inserisci(" ")

                par = New RelEParagrafo(rl)
                tes = New RelTesto("- Acciaio: ")
                tes.StileCrea()
                tes.Stile.Grassetto = True
                par.Inserisci(tes)

                ' Steel values are single fields, not arrays. One steel is reported for all
                ' concretes, whether or not PL4_clsUguale is set.
                par = New RelEParagrafo(rl)
                ' The PL4_DM_acc type and description fields are read by both the allowable-stress
                ' and the limit-state steel blocks. Changing what they hold changes both
                ' printouts.
                par.Inserisci(" Tipo = " & PL4_DM_acc_tipoAcc, stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Descrizione = " & PL4_DM_acc_descr, stile_tabella)

                par = New RelEParagrafo(rl)
                ' Only this steel block prints a Sigma amm. line. It has no E, fyk or strain
                ' lines, which the limit-state steel block prints instead.
                par.Inserisci(" Sigma amm. = " & PL4_DM_acc_sigmaAmm & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                ' The n value comes from PL4_DM_acc_nOmol, is joined unformatted, and appears only
                ' in the allowable-stress block.
                par.Inserisci(" n (omog.) = " & PL4_DM_acc_nOmol, stile_tabella)

            ElseIf PL4_DM_SLU_ok = True Then
                ' This is the limit-state variant within DM. It lists the same three concretes and
                ' the steel, but shows fck, gamma c, fcd, alpha cc and the strains in place of
                ' allowable stresses and tau values.
                par = New RelEParagrafo(rl)
                ' This intro writes STATI LIMITE in upper case between quotes, while the Eurocode
                ' and NTC branches write "Stati Limite" in mixed case. Anything that matches
                ' report text has to accept both spellings.
                par.Inserisci(" La verifica viene condotta agli "" STATI LIMITE "", con le seguenti caratteristiche dei materiali: ")

                par = New RelEParagrafo(rl)
                par.Inserisci(" ")

                par = New RelEParagrafo(rl)
                tes = New RelTesto("- Calcestruzzo in Opera: ")
                tes.StileCrea()
                tes.Stile.Grassetto = True
                par.Inserisci(tes)

                par = New RelEParagrafo(rl)
                ' The first four lines of each concrete block repeat the allowable-stress block
                ' and read the same PL4_DM_cls arrays. For a given index, both DM variants show
                ' the same Rck, description, thermal coefficient and unit weight.
                par.Inserisci(" Rck = " & PL4_DM_cls_Rck(0), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Descrizione = " & PL4_DM_cls_descr(0), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Alpha termica = " & PL4_DM_cls_alphaT(0), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma (p,sp) = " & PL4_DM_cls_gamma(0) & " daN/cmc", stile_tabella)

                par = New RelEParagrafo(rl)
                ' fck and fcd are joined raw, so a stored 250 prints as "250". The derived product
                ' a few lines below is formatted with N3 and shows three decimals.
                par.Inserisci(" fck = " & PL4_DM_cls_fck(0) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                ' Unlike the Gamma c lines for indices 1 and 2, this one calls Inserisci without
                ' stile_tabella. It therefore gets whatever style the one-argument overload
                ' applies, not the shared table style.
                par.Inserisci(" Gamma c = " & PL4_DM_cls_gammac(0))

                par = New RelEParagrafo(rl)
                par.Inserisci(" fcd = " & PL4_DM_cls_fcd(0) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" alpha cc = " & PL4_DM_cls_alfacc(0), stile_tabella)

                par = New RelEParagrafo(rl)
                ' This product is computed here for the report and not stored anywhere. For
                ' example, fcd 141.667 × alpha cc 0.85 = 120.417, which N3 prints as "120.417".
                par.Inserisci(" fcd × alpha = " & String.Format("{0:N3}", PL4_DM_cls_fcd(0) * PL4_DM_cls_alfacc(0)), stile_tabella)

                par = New RelEParagrafo(rl)
                ' DM strains are formatted as stored, with no scaling, so a stored 2 prints as
                ' "2.000 ‰". The NTC branch multiplies by 1000 first, so its fields would need to
                ' hold the plain ratio, 0.002, to produce the same figure.
                par.Inserisci(" epsilon c2 = " & String.Format("{0:N3}", PL4_DM_cls_epsilonC2(0)) & " ‰", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" epsilon cu2 = " & String.Format("{0:N3}", PL4_DM_cls_epsilonCu2(0)) & " ‰", stile_tabella)

                ' The same rule applies as in the allowable-stress block. False reads indices 1
                ' and 2 of every PL4_DM_cls array used here, including fck, gammac, fcd, alfacc
                ' and both strain arrays.
                If PL4_clsUguale = False Then

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" ")

                    par = New RelEParagrafo(rl)
                    tes = New RelTesto("- Calcestruzzo Super Magrone: ")
                    tes.StileCrea()
                    tes.Stile.Grassetto = True
                    par.Inserisci(tes)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Rck = " & PL4_DM_cls_Rck(1), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Descrizione = " & PL4_DM_cls_descr(1), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Alpha termica = " & PL4_DM_cls_alphaT(1), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Gamma (p,sp) = " & PL4_DM_cls_gamma(1) & " daN/cmc", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" fck = " & PL4_DM_cls_fck(1) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Gamma c = " & PL4_DM_cls_gammac(1), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" fcd = " & PL4_DM_cls_fcd(1) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" alpha cc = " & PL4_DM_cls_alfacc(1), stile_tabella)

                    par = New RelEParagrafo(rl)
                    ' The product is computed from the index 1 values, as for index 0. For
                    ' example, 200 × 0.85 = 170 prints as "170.000".
                    par.Inserisci(" fcd × alpha = " & String.Format("{0:N3}", PL4_DM_cls_fcd(1) * PL4_DM_cls_alfacc(1)), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" epsilon c2 = " & String.Format("{0:N3}", PL4_DM_cls_epsilonC2(1)) & " ‰", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" epsilon cu2 = " & String.Format("{0:N3}", PL4_DM_cls_epsilonCu2(1)) & " ‰", stile_tabella)


                    par = New RelEParagrafo(rl)
                    par.Inserisci(" ")

                    par = New RelEParagrafo(rl)
                    tes = New RelTesto("- Calcestruzzo Bicchiere: ")
                    tes.StileCrea()
                    tes.Stile.Grassetto = True
                    par.Inserisci(tes)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Rck = " & PL4_DM_cls_Rck(2), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Descrizione = " & PL4_DM_cls_descr(2), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Alpha termica = " & PL4_DM_cls_alphaT(2), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Gamma (p,sp) = " & PL4_DM_cls_gamma(2) & " daN/cmc", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" fck = " & PL4_DM_cls_fck(2) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" Gamma c = " & PL4_DM_cls_gammac(2), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" fcd = " & PL4_DM_cls_fcd(2) & " daN/cmq", stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" alpha cc = " & PL4_DM_cls_alfacc(2), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" fcd × alpha = " & String.Format("{0:N3}", PL4_DM_cls_fcd(2) * PL4_DM_cls_alfacc(2)), stile_tabella)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(" epsilon c2 = " & String.Format("{0:N3}", PL4_DM_cls_epsilonC2(2)) & " ‰", stile_tabella)

                    par = New RelEParagrafo(rl)
                    ' Each extra concrete block in the limit-state variant ends with epsilon cu2.
                    ' After the If closes, the steel heading follows after one blank paragraph.
                    par.Inserisci(" epsilon cu2 = " & String.Format("{0:N3}", PL4_DM_cls_epsilonCu2(2)) & " ‰", stile_tabella)

                End If

                ' The limit-state steel block has no Sigma amm. or n line. It lists characteristic
                ' and design values together with the two strains.
                par = New RelEParagrafo(rl)
                par.Inserisci(" ")

                par = New RelEParagrafo(rl)
                tes = New RelTesto("- Acciaio: ")
                tes.StileCrea()
                tes.Stile.Grassetto = True
                par.Inserisci(tes)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Tipo = " & PL4_DM_acc_tipoAcc, stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Descrizione = " & PL4_DM_acc_descr, stile_tabella)

                par = New RelEParagrafo(rl)
                ' E, fyk and ftk are joined raw, while fyd and fud below use N3. With fyd =
                ' 3913.043 the design line reads "3,913.043 daN/cmq" under en-US.
                par.Inserisci(" E = " & PL4_DM_acc_E & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fyk = " & PL4_DM_acc_fyk & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" ftk = " & PL4_DM_acc_ftk & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                ' Strains are printed with a per-mille sign next to the number as stored. For
                ' example, 1.957 prints as "1.957 ‰".
                par.Inserisci(" epsilon yd = " & String.Format("{0:N3}", PL4_DM_acc_epsilonYD) & " ‰", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" epsilon ud = " & String.Format("{0:N3}", PL4_DM_acc_epsilonUD) & " ‰", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma s = " & PL4_DM_acc_gammaS, stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fyd = " & String.Format("{0:N3}", PL4_DM_acc_fyd) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                ' fud closes the DM limit-state block. Control then leaves the inner If and
                ' reaches the punching note, which is shared by every DM outcome.
                par.Inserisci(" fud = " & String.Format("{0:N3}", PL4_DM_acc_fud) & " daN/cmq", stile_tabella)

            Else

                ' This paragraph is the only output of the DM branch when PL5_DM_ok is True and
                ' neither PL4_DM_TA_ok nor PL4_DM_SLU_ok is True. No material array is read in
                ' that case.
                par = New RelEParagrafo(rl)
                par.Inserisci(" Tipo di verifica non definita. ")

            End If

            ' Only the DM branch writes the punching note. The Eurocode and NTC branches end with
            ' the steel block and print no note. MetaAltPunz picks the text: True describes 45°
            ' spreading to half the footing thickness, False describes spreading over the full
            ' thickness.
            If MetaAltPunz = True Then

                ' The note goes in through the one-argument Inserisci, like the intro sentences,
                ' so it is not given stile_tabella.
                par = New RelEParagrafo(rl)
                par.Inserisci("NB: per la verifica a PUNZONAMENTO il perimetro critico, perimetro del contorno efficace, è ottenuto dal contorno effettivo della porzione caricata con una diffusione a 45° a META' ALTEZZA dello spessore del Plinto.")

                ' No text is inserted into this paragraph. Both variants of the note create one,
                ' so the spacing after the note is the same whichever text MetaAltPunz selects.
                par = New RelEParagrafo(rl)

            Else

                par = New RelEParagrafo(rl)
                par.Inserisci("NB: per la verifica a PUNZONAMENTO si è scelto come perimetro critico, perimetro del contorno efficace, quello ottenuto dal contorno effettivo della porzione caricata con una diffusione a 45° sull'INTERO spessore del Plinto.")

                par = New RelEParagrafo(rl)

            End If

        ElseIf PL5_EC_ok = True Then    'eurocodice
            ' The Eurocode and NTC branches share one layout. Their concrete blocks start from fck
            ' with no Rck line and have no fcd × alpha line. Their field names use the EC and NTC
            ' prefixes, so a change to one branch has to be repeated by hand in the other.
            par = New RelEParagrafo(rl)
            par.Inserisci(" La verifica viene condotta agli ""Stati Limite"", con le seguenti caratteristiche dei materiali: ")

            par = New RelEParagrafo(rl)
            par.Inserisci(" ")

            par = New RelEParagrafo(rl)
            par.Inserisci(" ")

            par = New RelEParagrafo(rl)
            tes = New RelTesto("- Calcestruzzo in Opera: ")
            tes.StileCrea()
            tes.Stile.Grassetto = True
            par.Inserisci(tes)

            par = New RelEParagrafo(rl)
            par.Inserisci(" fck = " & PL4_EC_cls_fck(0) & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Descrizione = " & PL4_EC_cls_descr(0), stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Alpha termica = " & PL4_EC_cls_alphaT(0), stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Gamma (p,sp) = " & PL4_EC_cls_gamma(0) & " daN/cmc", stile_tabella)

            par = New RelEParagrafo(rl)
            ' Gamma c is joined raw. In this branch every value line, this one included, passes
            ' stile_tabella, unlike the DM in-situ Gamma c line.
            par.Inserisci(" Gamma c = " & PL4_EC_cls_gammac(0), stile_tabella)

            par = New RelEParagrafo(rl)
            ' Only index 0 of fcd is rounded with "0.0". For example, 141.666 prints as "141.7"
            ' with no group separator. The fcd lines for indices 1 and 2 join the raw value with
            ' &, so they show the default string of the double.
            par.Inserisci(" fcd = " & String.Format("{0:0.0}", PL4_EC_cls_fcd(0)) & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" alpha cc = " & PL4_EC_cls_alfacc(0), stile_tabella)

            par = New RelEParagrafo(rl)
            ' N4 keeps four decimals, so 3.5 prints as "3.5000". The DM branch prints the same
            ' strains with N3, which gives "3.500".
            par.Inserisci(" epsilon c2 = " & String.Format("{0:N4}", PL4_EC_cls_epsilonC2(0)) & " ‰", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" epsilon cu2 = " & String.Format("{0:N4}", PL4_EC_cls_epsilonCu2(0)) & " ‰", stile_tabella)

            ' False reads indices 1 and 2 of each PL4_EC_cls array used below. These arrays need
            ' the same three elements as the DM ones, or the first index 1 read throws.
            If PL4_clsUguale = False Then

                par = New RelEParagrafo(rl)
                par.Inserisci(" ")

                par = New RelEParagrafo(rl)
                ' The headings here differ from the DM branch: lower-case "super" here and plural
                ' "Bicchieri" below. The same concrete therefore appears under two spellings,
                ' depending on which method is selected.
                tes = New RelTesto("- Calcestruzzo super Magrone: ")
                tes.StileCrea()
                tes.Stile.Grassetto = True
                par.Inserisci(tes)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fck = " & PL4_EC_cls_fck(1) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Descrizione = " & PL4_EC_cls_descr(1), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Alpha termica = " & PL4_EC_cls_alphaT(1), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma (p,sp) = " & PL4_EC_cls_gamma(1) & " daN/cmc", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma c = " & PL4_EC_cls_gammac(1), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fcd = " & PL4_EC_cls_fcd(1) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" alpha cc = " & PL4_EC_cls_alfacc(1), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" epsilon c2 = " & String.Format("{0:N4}", PL4_EC_cls_epsilonC2(1)) & " ‰", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" epsilon cu2 = " & String.Format("{0:N4}", PL4_EC_cls_epsilonCu2(1)) & " ‰", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" ")

                par = New RelEParagrafo(rl)
                tes = New RelTesto("- Calcestruzzo Bicchieri: ")
                tes.StileCrea()
                tes.Stile.Grassetto = True
                par.Inserisci(tes)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fck = " & PL4_EC_cls_fck(2) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Descrizione = " & PL4_EC_cls_descr(2), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Alpha termica = " & PL4_EC_cls_alphaT(2), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma (p,sp) = " & PL4_EC_cls_gamma(2) & " daN/cmc", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma c = " & PL4_EC_cls_gammac(2), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fcd = " & PL4_EC_cls_fcd(2) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" alpha cc = " & PL4_EC_cls_alfacc(2), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" epsilon c2 = " & String.Format("{0:N4}", PL4_EC_cls_epsilonC2(2)) & " ‰", stile_tabella)

                par = New RelEParagrafo(rl)
                ' Index 2 is the last one read here. After the If, both PL4_clsUguale cases
                ' continue at the same blank paragraph before the steel.
                par.Inserisci(" epsilon cu2 = " & String.Format("{0:N4}", PL4_EC_cls_epsilonCu2(2)) & " ‰", stile_tabella)

            End If

            ' The steel block reads single PL4_EC_acc fields and is written once for all
            ' concretes, whether or not the extra concrete blocks were printed.
            par = New RelEParagrafo(rl)
            par.Inserisci(" ")

            par = New RelEParagrafo(rl)
            tes = New RelTesto("- Acciaio: ")
            tes.StileCrea()
            tes.Stile.Grassetto = True
            par.Inserisci(tes)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Tipo = " & PL4_EC_acc_tipoAcc, stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Descrizione = " & PL4_EC_acc_descr, stile_tabella)

            par = New RelEParagrafo(rl)
            ' E, fyk and ftk are joined raw, so a stored 2100000 prints as "2100000" with no group
            ' separator. The N3 design values below get one.
            par.Inserisci(" E = " & PL4_EC_acc_E & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" fyk = " & PL4_EC_acc_fyk & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" ftk = " & PL4_EC_acc_ftk & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            ' Eurocode steel strains are formatted as stored with N4 and no scaling, unlike the
            ' NTC lines that multiply by 1000. A stored 1.957 prints as "1.9570 ‰".
            par.Inserisci(" epsilon yd = " & String.Format("{0:N4}", PL4_EC_acc_epsilonYD) & " ‰", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" epsilon ud = " & String.Format("{0:N4}", PL4_EC_acc_epsilonUD) & " ‰", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Gamma s = " & PL4_EC_acc_gammaS, stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" fyd = " & String.Format("{0:N3}", PL4_EC_acc_fyd) & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" fud = " & String.Format("{0:N3}", PL4_EC_acc_fud) & " daN/cmq", stile_tabella)

        ElseIf PL5_NTC_ok = True Then   'ntc
            ' The NTC branch repeats the Eurocode layout line for line, reading PL4_NTC fields.
            ' The one difference in value handling is that every strain is multiplied by 1000
            ' before it is formatted.
            par = New RelEParagrafo(rl)
            par.Inserisci(" La verifica viene condotta agli ""Stati Limite"", con le seguenti caratteristiche dei materiali: ")

            par = New RelEParagrafo(rl)
            par.Inserisci(" ")

            par = New RelEParagrafo(rl)
            par.Inserisci(" ")

            par = New RelEParagrafo(rl)
            tes = New RelTesto("- Calcestruzzo in Opera: ")
            tes.StileCrea()
            tes.Stile.Grassetto = True
            par.Inserisci(tes)

            par = New RelEParagrafo(rl)
            par.Inserisci(" fck = " & PL4_NTC_cls_fck(0) & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Descrizione = " & PL4_NTC_cls_descr(0), stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Alpha termica = " & PL4_NTC_cls_alphaT(0), stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Gamma (p,sp) = " & PL4_NTC_cls_gamma(0) & " daN/cmc", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Gamma c = " & PL4_NTC_cls_gammac(0), stile_tabella)

            par = New RelEParagrafo(rl)
            ' This uses the same "0.0" rounding as the Eurocode index 0 line. The custom format
            ' still takes the culture's decimal separator, so under it-IT 141.666 prints as
            ' "141,7".
            par.Inserisci(" fcd = " & String.Format("{0:0.0}", PL4_NTC_cls_fcd(0)) & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" alpha cc = " & PL4_NTC_cls_alfacc(0), stile_tabella)

            par = New RelEParagrafo(rl)
            ' The stored strain is multiplied by 1000 before N4 formatting, so a ratio of 0.0035
            ' prints as "3.5000 ‰". A value stored the way the DM and Eurocode lines print it,
            ' 3.5, would show as "3,500.0000 ‰" under en-US.
            par.Inserisci(" epsilon c2 = " & String.Format("{0:N4}", PL4_NTC_cls_epsilonC2(0) * 1000) & " ‰", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" epsilon cu2 = " & String.Format("{0:N4}", PL4_NTC_cls_epsilonCu2(0) * 1000) & " ‰", stile_tabella)

            If PL4_clsUguale = False Then

                par = New RelEParagrafo(rl)
                par.Inserisci(" ")

                par = New RelEParagrafo(rl)
                ' This is the only heading that passes stile_tabella to the RelTesto constructor.
                ' StileCrea and the bold flag are still applied afterwards, in the same order as
                ' every other heading.
                tes = New RelTesto("- Calcestruzzo super Magrone: ", stile_tabella)
                tes.StileCrea()
                tes.Stile.Grassetto = True
                par.Inserisci(tes)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fck = " & PL4_NTC_cls_fck(1) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Descrizione = " & PL4_NTC_cls_descr(1), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Alpha termica = " & PL4_NTC_cls_alphaT(1), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma (p,sp) = " & PL4_NTC_cls_gamma(1) & " daN/cmc", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma c = " & PL4_NTC_cls_gammac(1), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fcd = " & PL4_NTC_cls_fcd(1) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" alpha cc = " & PL4_NTC_cls_alfacc(1), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" epsilon c2 = " & String.Format("{0:N4}", PL4_NTC_cls_epsilonC2(1) * 1000) & " ‰", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" epsilon cu2 = " & String.Format("{0:N4}", PL4_NTC_cls_epsilonCu2(1) * 1000) & " ‰", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" ")

                par = New RelEParagrafo(rl)
                tes = New RelTesto("- Calcestruzzo Bicchieri: ")
                tes.StileCrea()
                tes.Stile.Grassetto = True
                par.Inserisci(tes)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fck = " & PL4_NTC_cls_fck(2) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Descrizione = " & PL4_NTC_cls_descr(2), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Alpha termica = " & PL4_NTC_cls_alphaT(2), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma (p,sp) = " & PL4_NTC_cls_gamma(2) & " daN/cmc", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" Gamma c = " & PL4_NTC_cls_gammac(2), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" fcd = " & PL4_NTC_cls_fcd(2) & " daN/cmq", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" alpha cc = " & PL4_NTC_cls_alfacc(2), stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" epsilon c2 = " & String.Format("{0:N4}", PL4_NTC_cls_epsilonC2(2) * 1000) & " ‰", stile_tabella)

                par = New RelEParagrafo(rl)
                par.Inserisci(" epsilon cu2 = " & String.Format("{0:N4}", PL4_NTC_cls_epsilonCu2(2) * 1000) & " ‰", stile_tabella)

            End If

            par = New RelEParagrafo(rl)
            par.Inserisci(" ")

            par = New RelEParagrafo(rl)
            tes = New RelTesto("- Acciaio: ")
            tes.StileCrea()
            tes.Stile.Grassetto = True
            par.Inserisci(tes)

            par = New RelEParagrafo(rl)
            ' The NTC steel block reads single PL4_NTC_acc fields and is written once, after the
            ' concrete blocks, in both PL4_clsUguale cases.
            par.Inserisci(" Tipo = " & PL4_NTC_acc_tipoAcc, stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" Descrizione = " & PL4_NTC_acc_descr, stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" E = " & PL4_NTC_acc_E & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" fyk = " & PL4_NTC_acc_fyk & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" ftk = " & PL4_NTC_acc_ftk & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            ' Steel strains are scaled like the concrete ones. A stored 0.001957 × 1000 = 1.957,
            ' which N4 prints as "1.9570 ‰".
            par.Inserisci(" epsilon yd = " & String.Format("{0:N4}", PL4_NTC_acc_epsilonYD * 1000) & " ‰", stile_tabella)

            par = New RelEParagrafo(rl)
            par.Inserisci(" epsilon ud = " & String.Format("{0:N4}", PL4_NTC_acc_epsilonUD * 1000) & " ‰", stile_tabella)

            par = New RelEParagrafo(rl)
            ' Gamma s is joined raw in every branch, so a stored 1.15 prints as "1.15", with no
            ' padding to a fixed number of decimals.
            par.Inserisci(" Gamma s = " & PL4_NTC_acc_gammaS, stile_tabella)

            par = New RelEParagrafo(rl)
            ' fyd and fud use N3 with no scaling, the same format the DM limit-state and Eurocode
            ' steel blocks use.
            par.Inserisci(" fyd = " & String.Format("{0:N3}", PL4_NTC_acc_fyd) & " daN/cmq", stile_tabella)

            par = New RelEParagrafo(rl)
            ' When NTC is chosen, this fud line is the chapter's last paragraph. No blank
            ' paragraph or punching note follows, and the method returns right after the If.
            par.Inserisci(" fud = " & String.Format("{0:N3}", PL4_NTC_acc_fud) & " daN/cmq", stile_tabella)

        End If


    End Sub
#End Region

End Module

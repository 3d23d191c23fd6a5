Imports MideVan

Namespace TorreVik
Partial Module Relazione

    ''' <summary>
    ''' Writes the standards chapter into rl. lc picks the language: every lin_txt_ call here passes
    ''' the Italian text first and the English text second. The method takes no other input. It
    ''' reads module-level state: NOR_nor, NOR_EC_appro or NOR_NTC_appro, rel_cb_17_1, ESG1_tirt_si,
    ''' STB1_Ctr_num and the seismic fields. It changes none of them. The order of the statements is
    ''' the order of the report.
    ''' </summary>
    Public Sub Cap_Normativa(ByVal rl As RelRelazione, ByVal lc As String)

        ' Stl (CarAltezza = 8) is used only for the body text inside table cells. Sty_Art is the
        ' bold table title. Sty_Ver is used for table column labels, Sty_Ver1 for paragraph
        ' subheadings, and Sty_Stan for the indented factor lines and the seismic lines.
        Dim Stl As New RelStileTes
        ' CarAltezza is set on Stl alone, and Stl reaches only the Inserisci calls that fill table
        ' data cells. Changing the size here therefore resizes the factor lines of the table
        ' layout and nothing else. The paragraph layout never receives Stl, so its factor lines
        ' keep whatever size Sty_Stan has.
        Stl.CarAltezza = 8
        ' Sty_Stan gets no property set anywhere in this method, so it carries the defaults a new
        ' RelStileTes starts with. One object is shared by every indented factor line and every
        ' seismic line. A property set on it before those calls would change all of them at once.
        Dim Sty_Stan As New RelStileTes
        Dim Sty_Art As New RelStileTes
        ' Sty_Art is passed only to the first cell of a table title row, the cell that holds the
        ' combination name. Tables without a title row (EC Approach 2, EC Approach 3 and NTC
        ' Approach 2) never use it.
        Sty_Art.Grassetto = True
        Dim Sty_Ver As New RelStileTes
        ' Sty_Ver and Sty_Ver1 get the same setting but are two separate objects. Restyling the
        ' table column labels through Sty_Ver therefore leaves the paragraph subheadings written
        ' with Sty_Ver1 unchanged, and the reverse.
        Sty_Ver.Corsivo = True
        Dim Sty_Ver1 As New RelStileTes
        Sty_Ver1.Corsivo = True
        Dim OptUni As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim OptTes As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        'inserisce il titolo
        Dim Par As RelETitolo = New RelETitolo(lin_txt_("- Normativa, materiali e modello di calcolo", _
                                                "- Technical standard, materials, analysis and design method", lc), _
                                               2, rl)
        'inserisce il paragrafo
        Dim EPar As RelEParagrafo = New RelEParagrafo(rl)

        ' This is a blank paragraph between the chapter title and the standards list.
        EPar.Inserisci(" ")
        ' All the standards go into this one paragraph, separated by ACapo line breaks. A fresh
        ' RelTesto is built for each entry. StileCrea is called before Stile is touched, as every
        ' RelTesto and RelTabCella in this file does.
        EPar = New RelEParagrafo(rl)
        ' Tes is declared once and reused. It holds each standards entry here and, further down,
        ' the seismic section heading. Every use first assigns a New RelTesto, so the bold setting
        ' of one entry is never carried into the next object.
        Dim Tes As RelTesto
        ' Only NormativaUsata.EC selects the Eurocode list. Every other value of NOR_nor falls to
        ' the single NTC 2008 entry, and later on to the NTC factor branches.
        If NOR_nor = NormativaUsata.EC Then
            ' Each Eurocode entry follows the same steps: build the RelTesto, create its style,
            ' set it bold, insert it into the shared paragraph, then call ACapo so the next entry
            ' starts on a new line of that same paragraph.
            Tes = New RelTesto("- Eurocode 0: EN 1990")
            Tes.StileCrea()
            Tes.Stile.Grassetto = True
            EPar.Inserisci(Tes)
            EPar.ACapo()
            Tes = New RelTesto("- Eurocode 1: EN 1991-1-1")
            Tes.StileCrea()
            Tes.Stile.Grassetto = True
            EPar.Inserisci(Tes)
            EPar.ACapo()
            Tes = New RelTesto("- Eurocode 2: EN 1992-1-1")
            Tes.StileCrea()
            Tes.Stile.Grassetto = True
            EPar.Inserisci(Tes)
            EPar.ACapo()
            Tes = New RelTesto("- Eurocode 6: EN 1996-1-1")
            Tes.StileCrea()
            Tes.Stile.Grassetto = True
            EPar.Inserisci(Tes)
            EPar.ACapo()
            Tes = New RelTesto("- Eurocode 7: EN 1997-1")
            Tes.StileCrea()
            Tes.Stile.Grassetto = True
            EPar.Inserisci(Tes)
            EPar.ACapo()
            Tes = New RelTesto("- Eurocode 8: EN 1998-1, EN 1998-5")
            Tes.StileCrea()
            Tes.Stile.Grassetto = True
            ' No ACapo follows this last Eurocode entry, so the paragraph does not end on an empty
            ' line. An entry appended after it needs an EPar.ACapo() before its own Inserisci to
            ' start on a new line.
            EPar.Inserisci(Tes)
        Else
            ' The NTC side writes one bold entry and no line break, so its standards paragraph
            ' holds a single line, compared with six on the Eurocode side.
            Tes = New RelTesto("- Norme Tecniche per le Costruzioni 14/01/2008")
            Tes.StileCrea()
            Tes.Stile.Grassetto = True
            EPar.Inserisci(Tes)
        End If

        ' This blank paragraph separates the standards list from the factor section. It is written
        ' whether the factors follow as paragraphs or as tables.
        EPar = New RelEParagrafo(rl)
        ' Every blank paragraph in this method is made the same way: a new RelEParagrafo given a
        ' single space. No Inserisci call in the method passes an empty string.
        EPar.Inserisci(" ")
        ' rel_cb_17_1 picks the layout. When it is False, the factors are written as indented
        ' paragraphs, one factor per line. Otherwise the ElseIf chain further down writes the same
        ' factor sets as three-column tables. Any change to which factor set a label reads must be
        ' made in both layouts, or the two layouts will disagree.
        If rel_cb_17_1 = False Then
            ' The standard is tested again here because the outer If chose only the layout. On the
            ' NTC side, the ElseIf chain below tests NOR_NTC_appro directly. If that value is
            ' neither approccio1 nor approccio2, no approach heading and no factor lines are
            ' written. NOR_NTC_appro is read only when NOR_nor is not EC, and NOR_EC_appro only
            ' when it is.
            If NOR_nor = NormativaUsata.EC Then
                ' Under EC, exactly one of three approach blocks is written. If NOR_EC_appro
                ' matches none of approccio1 to approccio3, no factor lines are printed at all,
                ' only the surrounding blank paragraphs.
                If NOR_EC_appro = ApprocciEC.approccio1 Then

                    ' EC Design Approach 1 writes two full factor groups, one after the other.
                    ' Combination 1 reads the A1, M1 and R1 fields. Combination 2 reads A2 and M2
                    ' but keeps the R1 resistance fields, as its heading "(A2+M2+R1)" states.
                    EPar = New RelEParagrafo(rl)
                    ' The approach heading is inserted with no style argument, unlike the
                    ' subheadings and factor lines, so it takes whatever default Inserisci applies
                    ' to plain text. The combination headings that follow are written the same
                    ' way.
                    EPar.Inserisci(lin_txt_("- Approccio 1; comb. 1 (A1+M1+R1) e comb.2 (A2+M2+R1) -", _
                                            "- Design Approach 1; comb. 1 (A1+M1+R1) and comb.2 (A2+M2+R1) -", lc))
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    ' This combination heading repeats the A1+M1+R1 tag already printed in the
                    ' approach heading. If the field sets used below ever change, both strings
                    ' need to change in both languages to keep the report consistent with the
                    ' numbers.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Combinazione 1 (A1+M1+R1) :", _
                                            "Combination 1 (A1+M1+R1) :", lc))
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    ' Subheadings use Sty_Ver1 (italic). The factor lines below are indented with
                    ' a tab and written in Sty_Stan.
                    EPar = New RelEParagrafo(rl)
                    ' Each factor group is written the same way: one paragraph for the subheading,
                    ' then one paragraph per factor. In every approach and in both layouts, the
                    ' actions group prints its lines in the order g1f, g1s, g2f, g2s, qf, qs.
                    EPar.Inserisci(lin_txt_("Coefficienti sulle azioni :", _
                                            "Partial factors on actions :", lc), Sty_Ver1)
                    ' Each factor line is its own RelEParagrafo, unlike the standards list, which
                    ' puts several entries into one paragraph joined with ACapo. Removing one of
                    ' these calls removes a whole paragraph from the report, not just a line
                    ' break.
                    EPar = New RelEParagrafo(rl)
                    ' String.Format runs on both language strings before lin_txt_ picks one. Each
                    ' string has its own placeholder, so both must keep {0}.
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti/favorevole = {0}", NOR_EC_A1_g1f), _
                                            String.Format("- permanent/favourable = {0}", NOR_EC_A1_g1f), lc), _
                                   Sty_Stan)
                    ' The favourable and unfavourable lines for structural permanent loads read
                    ' g1f and then g1s. Both come from the A1 set, like every other action line in
                    ' combination 1.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti/sfavorevole = {0}", NOR_EC_A1_g1s), _
                                            String.Format("- permanent/unfavourable = {0}", NOR_EC_A1_g1s), lc), _
                                   Sty_Stan)
                    ' The non-structural permanent lines read the g2 fields. The Italian and
                    ' English strings are laid out differently in the source, but each keeps a
                    ' single {0}, and both are given the same field.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti non strutturali/favorevole = {0}", NOR_EC_A1_g2f), _
                                    String.Format("- permanent (non-structural)/favourable = {0}", NOR_EC_A1_g2f), lc), _
                                   Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti non strutturali/sfavorevole = {0}", NOR_EC_A1_g2s), _
                                    String.Format("- permanent (non-structural)/unfavourable = {0}", NOR_EC_A1_g2s), lc), _
                                    Sty_Stan)
                    ' The variable-load pair, qf then qs, closes the actions group. A blank
                    ' paragraph follows before the soil subheading.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- variabili/favorevole = {0}", NOR_EC_A1_qf), _
                                    String.Format("- variable/favourable = {0}", NOR_EC_A1_qf), lc), _
                                   Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- variabili/sfavorevole = {0}", NOR_EC_A1_qs), _
                                    String.Format("- variable/unfavourable = {0}", NOR_EC_A1_qs), lc), _
                                   Sty_Stan)
                    ' A blank paragraph separates each factor group (actions, soil, resistances)
                    ' from the next.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    ' Each soil group has three lines, read from one M set: cohesion (c), friction
                    ' angle (phi) and undrained shear strength (su). In combination 1 that set is
                    ' M1.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti proprietà terreno :", _
                                            "Partial factors for soil parameters :", lc), Sty_Ver1)
                    ' The Italian text says only "Coesione", while the English text reads
                    ' "Effective cohesion". The printed number is NOR_EC_M1_c whichever language
                    ' lc selects.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Coesione = {0}", NOR_EC_M1_c), _
                                            String.Format("- Effective cohesion = {0}", NOR_EC_M1_c), lc), _
                                            Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Angolo di attrito = {0}", NOR_EC_M1_phi), _
                                            String.Format("- Angle of shearing resistance = {0}", NOR_EC_M1_phi), lc), _
                                            Sty_Stan)
                    ' Undrained shear strength is the last soil line in every block. After it, a
                    ' blank paragraph ends the soil group.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Resistenza al taglio non drenata = {0}", NOR_EC_M1_su), _
                                            String.Format("- Undrained shear strength = {0}", NOR_EC_M1_su), lc), _
                                            Sty_Stan)
                    ' This blank paragraph ends the soil-factor group. The resistance subheading
                    ' follows.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")
                    ' In every block, the resistance group opens with the same three fixed lines:
                    ' bearing (cap), sliding (sco) and earth resistance (rta). The optional
                    ' anchorage and stability lines come after them.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti resistenze :", _
                                            "Partial resistance factors :", lc), Sty_Ver1)
                    EPar = New RelEParagrafo(rl)
                    ' Bearing resistance reads NOR_EC_R1_cap. The same field is printed again
                    ' under combination 2 below, because both combinations of EC Approach 1 take
                    ' their bearing, sliding and earth resistances from R1.
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Capacità portante = {0}", NOR_EC_R1_cap), _
                                            String.Format("- Bearing resistance = {0}", NOR_EC_R1_cap), lc), _
                                   Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Scorrimento = {0}", NOR_EC_R1_sco), _
                                            String.Format("- Sliding resistance = {0}", NOR_EC_R1_sco), lc), _
                                            Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Resistenza terreno a valle = {0}", NOR_EC_R1_rta), _
                                            String.Format("- Earth resistance = {0}", NOR_EC_R1_rta), lc), _
                                   Sty_Stan)
                    ' The anchorage rows appear only when ESG1_tirt_si is True. A blank paragraph
                    ' comes before them, to set them apart from the three standard resistance
                    ' rows.
                    If ESG1_tirt_si = True Then
                        ' This blank paragraph sits inside the If. When ESG1_tirt_si is False, no
                        ' gap is left where the anchorage rows would have been.
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(" ")
                        EPar = New RelEParagrafo(rl)
                        ' Temporary anchorages are written before permanent ones, apr then ape.
                        ' Every block in this method keeps that order, including the dashed lines
                        ' of the table layout.
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Ancoraggi temporanei = {0}", NOR_EC_R1_apr), _
                                                String.Format("- Anchorages, temporary = {0}", NOR_EC_R1_apr), lc), _
                                       Sty_Stan)
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Ancoraggi permanenti = {0}", NOR_EC_R1_ape), _
                                                String.Format("- Anchorages, permanent = {0}", NOR_EC_R1_ape), lc), _
                                       Sty_Stan)
                    End If
                    ' The overall stability factor is listed only when STB1_Ctr_num > 0. With a
                    ' count of zero or less, the row is left out even though the factor field
                    ' exists.
                    If STB1_Ctr_num > 0 Then
                        ' As with the anchorage block, the separating blank paragraph is inside
                        ' the If, so the gap appears only together with the row. The test is
                        ' strictly greater than zero, so a count of exactly 0 hides the row.
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(" ")
                        EPar = New RelEParagrafo(rl)
                        ' In the paragraph layout the English label is "Slopes and overall
                        ' stability". In the table layout it is "Overall stability". The Italian
                        ' label "Stabilità globale" is the same in both layouts.
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Stabilità globale = {0}", NOR_EC_R1_sg), _
                                                String.Format("- Slopes and overall stability = {0}", NOR_EC_R1_sg), lc), _
                                       Sty_Stan)
                    End If
                    ' A blank paragraph separates combination 1 from the combination 2 heading.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    ' In combination 2, the action factors switch to A2 and the soil factors to
                    ' M2. The resistance rows below still read the R1 fields.
                    EPar = New RelEParagrafo(rl)
                    ' The combination 2 heading is written in plain style, like the combination 1
                    ' heading, and not with Sty_Ver1 like the factor subheadings.
                    EPar.Inserisci(lin_txt_("Combinazione 2 (A2+M2+R1) :", _
                                           "Combination 2 (A2+M2+R1) :", lc))
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti sulle azioni :", _
                                            "Partial factors on actions :", lc), Sty_Ver1)
                    ' The combination 2 action lines mirror those of combination 1 line for line.
                    ' Only the field prefix changes, from NOR_EC_A1_ to NOR_EC_A2_.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti/favorevole = {0}", NOR_EC_A2_g1f), _
                                            String.Format("- permanent/favourable = {0}", NOR_EC_A2_g1f), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti/sfavorevole = {0}", NOR_EC_A2_g1s), _
                                            String.Format("- permanent/unfavourable = {0}", NOR_EC_A2_g1s), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti non strutturali/favorevole = {0}", NOR_EC_A2_g2f), _
                                            String.Format("- permanent (non-structural)/favourable = {0}", NOR_EC_A2_g2f), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti non strutturali/sfavorevole = {0}", NOR_EC_A2_g2s), _
                                            String.Format("- permanent (non-structural)/unfavourable = {0}", NOR_EC_A2_g2s), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- variabili/favorevole = {0}", NOR_EC_A2_qf), _
                                            String.Format("- variable/favourable = {0}", NOR_EC_A2_qf), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- variabili/sfavorevole = {0}", NOR_EC_A2_qs), _
                                            String.Format("- variable/unfavourable = {0}", NOR_EC_A2_qs), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti proprietà terreno :", _
                                            "Partial factors for soil parameters :", lc), Sty_Ver1)


                    ' The combination 2 soil lines read the M2 set. EC Approach 3 further down
                    ' reads the same M2 fields, so a change to NOR_EC_M2_* shows in both places.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Coesione = {0}", NOR_EC_M2_c), _
                                            String.Format("- Effective cohesion = {0}", NOR_EC_M2_c), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Angolo di attrito = {0}", NOR_EC_M2_phi), _
                                            String.Format("- Angle of shearing resistance = {0}", NOR_EC_M2_phi), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Resistenza al taglio non drenata = {0}", NOR_EC_M2_su), _
                                            String.Format("- Undrained shear strength = {0}", NOR_EC_M2_su), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti resistenze :", _
                                            "Partial resistance factors :", lc), Sty_Ver1)
                    ' The resistance rows print the same R1 fields (cap, sco, rta) as in
                    ' combination 1. These three lines are therefore identical in the two
                    ' combinations of EC Approach 1.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Capacità portante = {0}", NOR_EC_R1_cap), _
                                            String.Format("- Bearing resistance = {0}", NOR_EC_R1_cap), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Scorrimento = {0}", NOR_EC_R1_sco), _
                                            String.Format("- Sliding resistance = {0}", NOR_EC_R1_sco), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Resistenza terreno a valle = {0}", NOR_EC_R1_rta), _
                                            String.Format("- Earth resistance = {0}", NOR_EC_R1_rta), lc), _
                                           Sty_Stan)
                    ' In this combination, the anchorage rows read the R4 fields while the other
                    ' resistance rows read R1. The table layout at the same point uses the same R4
                    ' fields, so both layouts print the same values.
                    If ESG1_tirt_si = True Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(" ")
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Ancoraggi temporanei = {0}", NOR_EC_R4_apr), _
                                                String.Format("- Anchorages, temporary = {0}", NOR_EC_R4_apr), lc), _
                                                Sty_Stan)
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Ancoraggi permanenti = {0}", NOR_EC_R4_ape), _
                                                String.Format("- Anchorages, permanent = {0}", NOR_EC_R4_ape), lc), _
                                       Sty_Stan)
                    End If
                    ' The stability row of combination 2 reads NOR_EC_R1_sg, the same field as
                    ' combination 1. When STB1_Ctr_num is greater than zero, the same number is
                    ' printed twice in EC Approach 1.
                    If STB1_Ctr_num > 0 Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(" ")
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Stabilità globale = {0}", NOR_EC_R1_sg), _
                                                String.Format("- Slopes and overall stability = {0}", NOR_EC_R1_sg), lc), _
                                                Sty_Stan)
                    End If
                    ' This blank paragraph closes combination 2, and with it the Approach 1 block.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")
                ElseIf NOR_EC_appro = ApprocciEC.approccio2 Then
                    ' Design Approach 2 has a single factor set, so no combination heading is
                    ' written. The approach heading is followed by a blank paragraph and then
                    ' directly by the actions subheading.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("- Approccio 2 (A1+M1+R2) -", _
                                            "- Design Approach 2 (A1+M1+R2) -", lc))

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti sulle azioni :", _
                                            "Partial factors on actions :", lc), Sty_Ver1)
                    ' EC Approach 2 reads the A1 action fields, the same ones printed by
                    ' combination 1 of Approach 1. Editing NOR_EC_A1_* changes both approaches'
                    ' output.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti/favorevole = {0}", NOR_EC_A1_g1f), _
                                            String.Format("- permanent/favourable = {0}", NOR_EC_A1_g1f), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti/sfavorevole = {0}", NOR_EC_A1_g1s), _
                                            String.Format("- permanent/unfavourable = {0}", NOR_EC_A1_g1s), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti non strutturali/favorevole = {0}", NOR_EC_A1_g2f), _
                                            String.Format("- permanent (non-structural)/favourable = {0}", NOR_EC_A1_g2f), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti non strutturali/sfavorevole = {0}", NOR_EC_A1_g2s), _
                                            String.Format("- permanent (non-structural)/unfavourable = {0}", NOR_EC_A1_g2s), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- variabili/favorevole = {0}", NOR_EC_A1_qf), _
                                            String.Format("- variable/favourable = {0}", NOR_EC_A1_qf), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- variabili/sfavorevole = {0}", NOR_EC_A1_qs), _
                                            String.Format("- variable/unfavourable = {0}", NOR_EC_A1_qs), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti proprietà terreno :", _
                                            "Partial factors for soil parameters :", lc), Sty_Ver1)


                    ' EC Approach 2 takes its soil factors from M1, so its first two groups print
                    ' the same fields as combination 1 of Approach 1. Only the resistance group
                    ' differs.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Coesione = {0}", NOR_EC_M1_c), _
                                            String.Format("- Effective cohesion = {0}", NOR_EC_M1_c), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Angolo di attrito = {0}", NOR_EC_M1_phi), _
                                            String.Format("- Angle of shearing resistance = {0}", NOR_EC_M1_phi), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Resistenza al taglio non drenata = {0}", NOR_EC_M1_su), _
                                            String.Format("- Undrained shear strength = {0}", NOR_EC_M1_su), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti resistenze :", _
                                            "Partial resistance factors :", lc), Sty_Ver1)
                    ' From here the resistance group switches to the R2 set. EC Approach 2 is the
                    ' only EC approach that prints R2 values, in both the paragraph and the table
                    ' layouts.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Capacità portante = {0}", NOR_EC_R2_cap), _
                                            String.Format("- Bearing resistance = {0}", NOR_EC_R2_cap), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Scorrimento = {0}", NOR_EC_R2_sco), _
                                            String.Format("- Sliding resistance = {0}", NOR_EC_R2_sco), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Resistenza terreno a valle = {0}", NOR_EC_R2_rta), _
                                            String.Format("- Earth resistance = {0}", NOR_EC_R2_rta), lc), _
                                           Sty_Stan)
                    ' The anchorage factors for Approach 2 come from the R2 fields, the same set
                    ' as the other resistance rows in this group.
                    If ESG1_tirt_si = True Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(" ")
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Ancoraggi temporanei = {0}", NOR_EC_R2_apr), _
                                                String.Format("- Anchorages, temporary = {0}", NOR_EC_R2_apr), lc), _
                                       Sty_Stan)
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Ancoraggi permanenti = {0}", NOR_EC_R2_ape), _
                                                String.Format("- Anchorages, permanent = {0}", NOR_EC_R2_ape), lc), _
                                       Sty_Stan)
                    End If
                    ' Overall stability for Approach 2 reads NOR_EC_R2_sg and, as elsewhere, needs
                    ' STB1_Ctr_num > 0.
                    If STB1_Ctr_num > 0 Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(" ")
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Stabilità globale = {0}", NOR_EC_R2_sg), _
                                                String.Format("- Slopes and overall stability = {0}", NOR_EC_R2_sg), lc), _
                                                Sty_Stan)
                    End If
                    ' Like Approach 1, Approach 2 ends with its own blank paragraph. The
                    ' section-closing blank paragraph after the whole If chain follows it.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")
                ElseIf NOR_EC_appro = ApprocciEC.approccio3 Then
                    ' The heading "A1 o A2" tells the reader that the action factors come from two
                    ' sets. Each action line below prints both values instead of one.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("- Approccio 3 (A1 o A2+M2+R3) -", _
                                            "- Design Approach 3 (A1 or A2+M2+R3) -", lc))

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti sulle azioni :", _
                                            "Partial factors on actions :", lc), Sty_Ver1)
                    EPar = New RelEParagrafo(rl)
                    ' Both values are formatted in the current culture. For example, an A1 value
                    ' of 1.35 and an A2 value of 1.1 print as "1.35 o 1.1" in an en-US culture and
                    ' as "1,35 o 1,1" in it-IT.
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti/favorevole = {0} o {1}", NOR_EC_A1_g1f, NOR_EC_A2_g1f), _
                                            String.Format("- permanent/favourable = {0} or {1}", NOR_EC_A1_g1f, NOR_EC_A2_g1f), lc), _
                                            Sty_Stan)
                    ' In each of these lines, {0} is the A1 value and {1} the A2 value, always in
                    ' that order. Italian joins them with "o" and English with "or". Both format
                    ' strings must keep both placeholders, because both argument lists pass two
                    ' values.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti/sfavorevole = {0} o {1}", NOR_EC_A1_g1s, NOR_EC_A2_g1s), _
                                            String.Format("- permanent/unfavourable = {0} or {1}", NOR_EC_A1_g1s, NOR_EC_A2_g1s), lc), _
                                            Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti non strutturali/favorevole = {0} o {1}", NOR_EC_A1_g2f, NOR_EC_A2_g2f), _
                                            String.Format("- permanent (non-structural)/favourable = {0} or {1}", NOR_EC_A1_g2f, NOR_EC_A2_g2f), lc), _
                                            Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- permanenti non strutturali/sfavorevole = {0} o {1}", NOR_EC_A1_g2s, NOR_EC_A2_g2s), _
                                            String.Format("- permanent (non-structural)/unfavourable = {0} or {1}", NOR_EC_A1_g2s, NOR_EC_A2_g2s), lc), _
                                            Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- variabili/favorevole = {0} o {1}", NOR_EC_A1_qf, NOR_EC_A2_qf), _
                                            String.Format("- variable/favourable = {0} or {1}", NOR_EC_A1_qf, NOR_EC_A2_qf), lc), _
                                            Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- variabili/sfavorevole = {0} o {1}", NOR_EC_A1_qs, NOR_EC_A2_qs), _
                                            String.Format("- variable/unfavourable = {0} or {1}", NOR_EC_A1_qs, NOR_EC_A2_qs), lc), _
                                            Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti proprietà terreno :", _
                                            "Partial factors for soil parameters :", lc), Sty_Ver1)


                    ' EC Approach 3 reads its soil factors from M2 only, not from M1, even though
                    ' its action lines include the A1 values.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Coesione = {0}", NOR_EC_M2_c), _
                                            String.Format("- Effective cohesion = {0}", NOR_EC_M2_c), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Angolo di attrito = {0}", NOR_EC_M2_phi), _
                                            String.Format("- Angle of shearing resistance = {0}", NOR_EC_M2_phi), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Resistenza al taglio non drenata = {0}", NOR_EC_M2_su), _
                                            String.Format("- Undrained shear strength = {0}", NOR_EC_M2_su), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("Coefficienti resistenze :", _
                                            "Partial resistance factors :", lc), Sty_Ver1)
                    ' EC Approach 3 takes all its resistance lines from the R3 set: bearing,
                    ' sliding, earth resistance, anchorages and stability.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Capacità portante = {0}", NOR_EC_R3_cap), _
                                            String.Format("- Bearing resistance = {0}", NOR_EC_R3_cap), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Scorrimento = {0}", NOR_EC_R3_sco), _
                                            String.Format("- Sliding resistance = {0}", NOR_EC_R3_sco), lc), _
                                           Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Resistenza terreno a valle = {0}", NOR_EC_R3_rta), _
                                            String.Format("- Earth resistance = {0}", NOR_EC_R3_rta), lc), _
                                           Sty_Stan)
                    ' Approach 3 takes the anchorage factors from the R3 fields, the same set as
                    ' its other resistance rows.
                    If ESG1_tirt_si = True Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(" ")
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Ancoraggi temporanei = {0}", NOR_EC_R3_apr), _
                                                String.Format("- Anchorages, temporary = {0}", NOR_EC_R3_apr), lc), _
                                        Sty_Stan)
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                       lin_txt_(String.Format("- Ancoraggi permanenti = {0}", NOR_EC_R3_ape), _
                                                String.Format("- Anchorages, permanent = {0}", NOR_EC_R3_ape), lc), _
                                        Sty_Stan)
                    End If
                    ' Overall stability for Approach 3 reads NOR_EC_R3_sg, again only when
                    ' STB1_Ctr_num > 0.
                    If STB1_Ctr_num > 0 Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(" ")
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & _
                                        lin_txt_(String.Format("- Stabilità globale = {0}", NOR_EC_R3_sg), _
                                                String.Format("- Slopes and overall stability = {0}", NOR_EC_R3_sg), lc), _
                                                Sty_Stan)
                    End If

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")
                End If
            ElseIf NOR_NTC_appro = ApprocciNTC.approccio1 Then
                ' NTC Approach 1 writes combination 1 (STR) from the A1, M1 and R1 fields, then
                ' combination 2 (GEO) from A2, M2 and R2.
                EPar = New RelEParagrafo(rl)
                ' The NTC Approach 1 heading tags its two combinations STR and GEO instead of
                ' listing the field sets, as the EC headings do.
                EPar.Inserisci(lin_txt_("- Approccio 1; comb. 1 (STR) e comb.2 (GEO) -", _
                                        "- Design Approach 1; comb. 1 (STR) and comb.2 (GEO) -", lc))

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("Combinazione 1 (STR) :", _
                                        "Combination 1 (STR) :", lc))

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("Coefficienti sulle azioni :", _
                                        "Partial factors on actions :", lc), Sty_Ver1)
                ' The NTC blocks read a separate family of fields, NOR_NTC_*, that use the same
                ' suffixes as the EC ones (A1_g1f, M1_c, R1_cap and so on). The labels and layout
                ' are shared, but the values are independent of the NOR_EC_* fields.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti/favorevole = {0}", NOR_NTC_A1_g1f), _
                                        String.Format("- permanent/favourable = {0}", NOR_NTC_A1_g1f), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti/sfavorevole = {0}", NOR_NTC_A1_g1s), _
                                        String.Format("- permanent/unfavourable = {0}", NOR_NTC_A1_g1s), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti non strutturali/favorevole = {0}", NOR_NTC_A1_g2f), _
                               String.Format("- permanent (non-structural)/favourable = {0}", NOR_NTC_A1_g2f), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti non strutturali/sfavorevole = {0}", NOR_NTC_A1_g2s), _
                               String.Format("- permanent (non-structural)/unfavourable = {0}", NOR_NTC_A1_g2s), lc), _
                                Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- variabili/favorevole = {0}", NOR_NTC_A1_qf), _
                                        String.Format("- variable/favourable = {0}", NOR_NTC_A1_qf), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- variabili/sfavorevole = {0}", NOR_NTC_A1_qs), _
                                        String.Format("- variable/unfavourable = {0}", NOR_NTC_A1_qs), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("Coefficienti proprietà terreno :", _
                                        "Partial factors for soil parameters :", lc), Sty_Ver1)

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Coesione = {0}", NOR_NTC_M1_c), _
                                        String.Format("- Effective cohesion = {0}", NOR_NTC_M1_c), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Angolo di attrito = {0}", NOR_NTC_M1_phi), _
                                        String.Format("- Angle of shearing resistance = {0}", NOR_NTC_M1_phi), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Resistenza al taglio non drenata = {0}", NOR_NTC_M1_su), _
                                        String.Format("- Undrained shear strength = {0}", NOR_NTC_M1_su), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                ' The Italian subheading here is "Coefficienti resistenze fondazione", while the
                ' EC blocks use "Coefficienti resistenze". The English text "Partial resistance
                ' factors" is the same in both.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("Coefficienti resistenze fondazione :", _
                                        "Partial resistance factors :", lc), Sty_Ver1)
                EPar = New RelEParagrafo(rl)
                ' The resistance lines of combination 1 (STR) read the NTC R1 fields. Only the
                ' anchorage lines further down switch to R3.
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Capacità portante = {0}", NOR_NTC_R1_cap), _
                                        String.Format("- Bearing resistance = {0}", NOR_NTC_R1_cap), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Scorrimento = {0}", NOR_NTC_R1_sco), _
                                        String.Format("- Sliding resistance = {0}", NOR_NTC_R1_sco), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Resistenza terreno a valle = {0}", NOR_NTC_R1_rta), _
                                        String.Format("- Earth resistance = {0}", NOR_NTC_R1_rta), lc), _
                               Sty_Stan)
                ' In NTC combination 1, the anchorage rows read the R3 fields while the rest of
                ' the resistance rows read R1. Combination 2 below writes no anchorage rows in
                ' this layout.
                If ESG1_tirt_si = True Then
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Ancoraggi temporanei = {0}", NOR_NTC_R3_apr), _
                                            String.Format("- Anchorages, temporary = {0}", NOR_NTC_R3_apr), lc), _
                                   Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Ancoraggi permanenti = {0}", NOR_NTC_R3_ape), _
                                            String.Format("- Anchorages, permanent = {0}", NOR_NTC_R3_ape), lc), _
                                   Sty_Stan)
                End If
                ' Unlike the EC blocks, NTC combination 1 writes no overall stability row here.
                ' That row appears only under combination 2, where it reads NOR_NTC_R2_sg.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                ' Combination 2 (GEO) switches the action factors to A2, the soil factors to M2
                ' and the resistance factors to R2.
                EPar = New RelEParagrafo(rl)
                ' Like the combination 1 heading, this heading is plain text with no style
                ' argument. Its GEO tag matches the heading at the top of this block.
                EPar.Inserisci(lin_txt_("Combinazione 2 (GEO) :", _
                                        "Combination 2 (GEO) :", lc))
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("Coefficienti sulle azioni :", _
                                        "Partial factors on actions :", lc), Sty_Ver1)
                ' Combination 2 prints the NTC A2 action fields in the same order as combination
                ' 1. Only the set prefix changes.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti/favorevole = {0}", NOR_NTC_A2_g1f), _
                                        String.Format("- permanent/favourable = {0}", NOR_NTC_A2_g1f), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti/sfavorevole = {0}", NOR_NTC_A2_g1s), _
                                        String.Format("- permanent/unfavourable = {0}", NOR_NTC_A2_g1s), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti non strutturali/favorevole = {0}", NOR_NTC_A2_g2f), _
                                        String.Format("- permanent (non-structural)/favourable = {0}", NOR_NTC_A2_g2f), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti non strutturali/sfavorevole = {0}", NOR_NTC_A2_g2s), _
                                        String.Format("- permanent (non-structural)/unfavourable = {0}", NOR_NTC_A2_g2s), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                ' Here Sty_Stan shares a line with lin_txt_, but it is still the second argument
                ' of Inserisci, because it follows the parenthesis that closes lin_txt_ after lc.
                ' Moving it inside that parenthesis would pass it to lin_txt_ instead.
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- variabili/favorevole = {0}", NOR_NTC_A2_qf), _
                                        String.Format("- variable/favourable = {0}", NOR_NTC_A2_qf), lc), Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- variabili/sfavorevole = {0}", NOR_NTC_A2_qs), _
                                        String.Format("- variable/unfavourable = {0}", NOR_NTC_A2_qs), lc), Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("Coefficienti proprietà terreno :", _
                                        "Partial factors for soil parameters :", lc), Sty_Ver1)
                ' The soil lines of combination 2 read the NTC M2 fields.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Coesione = {0}", NOR_NTC_M2_c), _
                                        String.Format("- Effective cohesion = {0}", NOR_NTC_M2_c), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Angolo di attrito = {0}", NOR_NTC_M2_phi), _
                                        String.Format("- Angle of shearing resistance = {0}", NOR_NTC_M2_phi), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Resistenza al taglio non drenata = {0}", NOR_NTC_M2_su), _
                                        String.Format("- Undrained shear strength = {0}", NOR_NTC_M2_su), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("Coefficienti resistenze fondazione :", _
                                        "Partial resistance factors :", lc), Sty_Ver1)
                EPar = New RelEParagrafo(rl)
                ' The resistance lines of combination 2 (GEO) read the NTC R2 fields, the same set
                ' that supplies the stability row below.
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Capacità portante = {0}", NOR_NTC_R2_cap), _
                                        String.Format("- Bearing resistance = {0}", NOR_NTC_R2_cap), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Scorrimento = {0}", NOR_NTC_R2_sco), _
                                        String.Format("- Sliding resistance = {0}", NOR_NTC_R2_sco), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Resistenza terreno a valle = {0}", NOR_NTC_R2_rta), _
                                        String.Format("- Earth resistance = {0}", NOR_NTC_R2_rta), lc), _
                               Sty_Stan)
                ' This is the only overall stability row in the NTC Approach 1 paragraph layout.
                ' It still requires STB1_Ctr_num > 0.
                If STB1_Ctr_num > 0 Then
                    ' This blank paragraph exists only when the stability row follows, so a report
                    ' without a stability check has no extra gap here.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")

                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Stabilità globale = {0}", NOR_NTC_R2_sg), _
                                            String.Format("- Slopes and overall stability = {0}", NOR_NTC_R2_sg), lc), _
                                            Sty_Stan)
                End If
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

            ElseIf NOR_NTC_appro = ApprocciNTC.approccio2 Then
                ' The NTC Approach 2 heading names no field sets. The sets used, A1, M1 and R3,
                ' can be seen only from the fields read below.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("- Approccio 2 -", _
                                        "- Design Approach 2 -", lc))
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("Coefficienti sulle azioni :", _
                                        "Partial factors on actions :", lc), Sty_Ver1)
                EPar = New RelEParagrafo(rl)
                ' NTC Approach 2 reads the NTC A1 action fields, the same ones printed by
                ' combination 1 of NTC Approach 1.
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti/favorevole = {0}", NOR_NTC_A1_g1f), _
                                        String.Format("- permanent/favourable = {0}", NOR_NTC_A1_g1f), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti/sfavorevole = {0}", NOR_NTC_A1_g1s), _
                                        String.Format("- permanent/unfavourable = {0}", NOR_NTC_A1_g1s), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti non strutturali/favorevole = {0}", NOR_NTC_A1_g2f), _
                                        String.Format("- permanent (non-structural)/favourable = {0}", NOR_NTC_A1_g2f), lc), Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- permanenti non strutturali/sfavorevole = {0}", NOR_NTC_A1_g2s), _
                                        String.Format("- permanent (non-structural)/unfavourable = {0}", NOR_NTC_A1_g2s), lc), Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- variabili/favorevole = {0}", NOR_NTC_A1_qf), _
                                        String.Format("- variable/favourable = {0}", NOR_NTC_A1_qf), lc), Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- variabili/sfavorevole = {0}", NOR_NTC_A1_qs), _
                                        String.Format("- variable/unfavourable = {0}", NOR_NTC_A1_qs), lc), Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                EPar = New RelEParagrafo(rl)
                ' The subheading call fits on one line here, but its texts and style are the same
                ' as the soil subheadings in every other block.
                EPar.Inserisci(lin_txt_("Coefficienti proprietà terreno :", "Partial factors for soil parameters :", lc), Sty_Ver1)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Coesione = {0}", NOR_NTC_M1_c), _
                                        String.Format("- Effective cohesion = {0}", NOR_NTC_M1_c), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Angolo di attrito = {0}", NOR_NTC_M1_phi), _
                                        String.Format("- Angle of shearing resistance = {0}", NOR_NTC_M1_phi), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Resistenza al taglio non drenata = {0}", NOR_NTC_M1_su), _
                                        String.Format("- Undrained shear strength = {0}", NOR_NTC_M1_su), lc), _
                               Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("Coefficienti resistenze fondazione :", _
                                        "Partial resistance factors :", lc), Sty_Ver1)
                ' NTC Approach 2 takes its bearing, sliding and earth resistances from R3, the set
                ' that NTC Approach 1 uses only for its anchorage rows.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Capacità portante = {0}", NOR_NTC_R3_cap), _
                                        String.Format("- Bearing resistance = {0}", NOR_NTC_R3_cap), lc), Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Scorrimento = {0}", NOR_NTC_R3_sco), _
                                        String.Format("- Sliding resistance = {0}", NOR_NTC_R3_sco), lc), Sty_Stan)
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & _
                               lin_txt_(String.Format("- Resistenza terreno a valle = {0}", NOR_NTC_R3_rta), _
                                        String.Format("- Earth resistance = {0}", NOR_NTC_R3_rta), lc), Sty_Stan)
                ' The NTC Approach 2 anchorage rows read R3, the same set as its bearing, sliding
                ' and earth-resistance rows.
                If ESG1_tirt_si = True Then
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ")
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Ancoraggi temporanei = {0}", NOR_NTC_R3_apr), _
                                            String.Format("- Anchorages, temporary = {0}", NOR_NTC_R3_apr), lc), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & _
                                   lin_txt_(String.Format("- Ancoraggi permanenti = {0}", NOR_NTC_R3_ape), _
                                            String.Format("- Anchorages, permanent = {0}", NOR_NTC_R3_ape), lc), Sty_Stan)
                End If
                ' In the paragraph layout, NTC Approach 2 writes no stability row whatever the
                ' value of STB1_Ctr_num. The block ends with this blank paragraph.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

            End If
        ElseIf NOR_nor = NormativaUsata.EC Then
            ' This is the table layout, reached whenever rel_cb_17_1 is not False. The EC/NTC
            ' split repeats the one above. On the NTC side, an unmatched NOR_NTC_appro again
            ' produces no heading and no table.
            If NOR_EC_appro = ApprocciEC.approccio1 Then
                ' The table-layout headings start with two spaces and spell out
                ' "combinazione"/"combination" in full. Their text therefore differs from the
                ' paragraph-layout heading for the same approach.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("  - Approccio 1; combinazione 1 (A1+M1+R1) e combinazione 2 (A2+M2+R1) -", _
                                        "  - Design Approach 1; combination 1 (A1+M1+R1) and combination 2 (A2+M2+R1) -", lc))
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                ' Tab, Rga and Cll are declared inside each approach block. Each block therefore
                ' has its own table variables, and none of them carries over between blocks.
                Dim Tab As New RelETabella(rl)
                ' The only link between a row and its table, or between a cell and its row, is the
                ' argument passed to New. Whichever Tab or Rga the variable holds at that moment
                ' decides where the new row or cell is attached.
                Dim Rga As RelTabRiga
                Dim Cll As RelTabCella


                ' This title row has three grey cells. The first holds the combination name and
                ' the other two hold a single space, so the row has the same number of cells as
                ' the two rows below it. Only the RigaDes and RigaSin settings differ between the
                ' three cells.
                Rga = New RelTabRiga(Tab)
                ' In the first title cell, StileCrea is called before Stile is changed. Only
                ' RigaDes is set here, so RigaSin keeps the value StileCrea gives it.
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.RigaDes = False
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Combinazione 1 (A1+M1+R1)", _
                                       "Combination 1 (A1+M1+R1)", lc), Sty_Art)
                ' The second title cell holds a single space and sets both RigaDes and RigaSin to
                ' False.
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.RigaDes = False
                Cll.Stile.RigaSin = False
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(" ")
                ' The third title cell sets RigaDes to True and RigaSin to False. The three cells
                ' must stay in this order, or the Riga settings end up on different columns.
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.RigaDes = True
                Cll.Stile.RigaSin = False
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(" ")

                ' The label row gives each column its heading. The data row that follows must
                ' create its cells in the same order: actions, then soil, then resistances.
                Rga = New RelTabRiga(Tab)
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(lin_txt_("Coeff. sulle azioni", _
                                       "Partial factors on actions", lc), Sty_Ver)
                ' In this label cell, StileCrea and the grey fill come after Inserisci. In the
                ' other label cells they come before it.
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                ' Each later label cell calls StileCrea and sets the grey fill before inserting
                ' its text. The soil label is the second column, in the same place as the soil
                ' cell of the data row below.
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. proprietà terreno", _
                                       "Partial factors for soil parameters", lc), Sty_Ver)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. resistenze", _
                                       "Partial resistance factors", lc), Sty_Ver)

                ' All the factors of one column sit in a single cell, one per line, separated by
                ' ACapo. Adding a factor means adding an ACapo/Inserisci pair inside the right
                ' cell, not a new row.
                Rga = New RelTabRiga(Tab)
                ' The first data cell holds the six action lines. The first Inserisci has no ACapo
                ' before it, and each later one does, so the cell holds six lines with no empty
                ' first line.
                Cll = New RelTabCella(Rga)
                ' String.Format receives one value list, and it serves whichever template lin_txt_
                ' returned. If one language's template gained a {1}, String.Format would throw a
                ' FormatException only when that language is selected.
                Cll.Inserisci(String.Format( _
                                lin_txt_("- permanenti/favorevole = {0}", _
                                         "- permanent/favourable = {0}", lc), NOR_EC_A1_g1f), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti/sfavorevole = {0}", _
                                         "- permanent/unfavourable = {0}", lc), NOR_EC_A1_g1s), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti non strutturali/favorevole = {0}", _
                                         "- permanent (non-structural)/favourable = {0}", lc), NOR_EC_A1_g2f), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti non strutturali/sfavorevole = {0}", _
                                         "- permanent (non-structural)/unfavourable = {0}", lc), NOR_EC_A1_g2s), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- variabili/favorevole = {0}", _
                                        "- variable/favourable = {0}", lc), NOR_EC_A1_qf), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- variabili/sfavorevole = {0}", _
                                         "- variable/unfavourable = {0}", lc), NOR_EC_A1_qs), Stl)
                ' When Cll is reassigned to a new cell, the ACapo and Inserisci calls that follow
                ' go to the soil cell. The action cell keeps the six lines it already holds.
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Coesione = {0}", _
                                        "- Effective cohesion = {0}", lc), NOR_EC_M1_c), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Angolo di attrito = {0}", _
                                        "- Angle of shearing resistance = {0}", lc), NOR_EC_M1_phi), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Resistenza al taglio non drenata = {0}", _
                                         "- Undrained shear strength = {0}", lc), NOR_EC_M1_su), Stl)
                ' The third cell holds the resistances and is the last cell created in this row.
                ' In combination 1 of EC Approach 1 it reads the R1 fields.
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Capacità portante = {0}", _
                                        "- Bearing resistance = {0}", lc), NOR_EC_R1_cap), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                              lin_txt_("- Scorrimento = {0}", _
                                        "- Sliding resistance = {0}", lc), NOR_EC_R1_sco), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Resistenza terreno a valle = {0}", _
                                         "- Earth resistance = {0}", lc), NOR_EC_R1_rta), Stl)
                ' The optional anchorage and stability lines are added to Cll. At this point Cll
                ' is the resistance cell, the last one created. Moving these If blocks above the
                ' creation of that cell would put the lines in a different column.
                If ESG1_tirt_si = True Then
                    ' ACapo is called before each optional line, never after one. The cell
                    ' therefore never ends with a trailing break, whichever options are on.
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Ancoraggi temporanei = {0}", _
                                        "- Anchorages, temporary = {0}", lc), NOR_EC_R1_apr), Stl)
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Ancoraggi permanenti = {0}", _
                                        "- Anchorages, permanent = {0}", lc), NOR_EC_R1_ape), Stl)
                End If
                ' In the table, the stability line reads NOR_EC_R1_sg and uses the shorter English
                ' label "Overall stability".
                If STB1_Ctr_num > 0 Then
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Stabilità globale = {0}", _
                                        "- Overall stability = {0}", lc), NOR_EC_R1_sg), Stl)
                End If


                ' Combination 2 gets a second RelETabella rather than more rows in the first one,
                ' so each combination has its own title row.
                Tab = New RelETabella(rl)
                ' Tab now refers to the new table. Rows created after this line cannot reach the
                ' combination 1 table, which keeps exactly the three rows it was given.
                Rga = New RelTabRiga(Tab)
                ' The title row of the combination 2 table copies the combination 1 title row cell
                ' for cell. Only the combination name differs.
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.RigaDes = False
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Combinazione 2 (A2+M2+R1)", _
                                       "Combination 2 (A2+M2+R1)", lc), Sty_Art)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.RigaDes = False
                Cll.Stile.RigaSin = False
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(" ")
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.RigaDes = True
                Cll.Stile.RigaSin = False
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(" ")


                Rga = New RelTabRiga(Tab)
                ' Unlike the label row of the first table, every label cell in this table calls
                ' StileCrea and sets the fill before Inserisci.
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. sulle azioni", _
                                       "Partial factors on actions", lc), Sty_Ver)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. proprietà terreno", _
                                       "Partial factors for soil parameters", lc), Sty_Ver)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. resistenze", _
                                       "Partial resistance factors", lc), Sty_Ver)

                Rga = New RelTabRiga(Tab)
                ' The action cell of combination 2 reads the EC A2 fields in the usual order, g1f
                ' to qs.
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                             lin_txt_("- permanenti/favorevole = {0}", _
                                      "- permanent/favourable = {0}", lc), NOR_EC_A2_g1f), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti/sfavorevole = {0}", _
                                        "- permanent/unfavourable = {0}", lc), NOR_EC_A2_g1s), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                              lin_txt_("- permanenti non strutturali/favorevole = {0}", _
                                       "- permanent (non-structural)/favourable = {0}", lc), NOR_EC_A2_g2f), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti non strutturali/sfavorevole = {0}", _
                                        "- permanent (non-structural)/unfavourable = {0}", lc), NOR_EC_A2_g2s), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- variabili/favorevole = {0}", _
                                        "- variable/favourable = {0}", lc), NOR_EC_A2_qf), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- variabili/sfavorevole = {0}", _
                                        "- variable/unfavourable = {0}", lc), NOR_EC_A2_qs), Stl)
                ' The soil cell of combination 2 reads the EC M2 fields.
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                              lin_txt_("- Coesione = {0}", _
                                       "- Effective cohesion = {0}", lc), NOR_EC_M2_c), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                                lin_txt_("- Angolo di attrito = {0}", _
                                         "- Angle of shearing resistance = {0}", lc), NOR_EC_M2_phi), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Resistenza al taglio non drenata = {0}", _
                                        "- Undrained shear strength = {0}", lc), NOR_EC_M2_su), Stl)
                ' The resistance column of combination 2 reads the R1 fields, which matches the
                ' "A2+M2+R1" title. The anchorage lines below read R4, as in the paragraph layout.
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Capacità portante = {0}", _
                                            "- Bearing resistance = {0}", lc), NOR_EC_R1_cap), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Scorrimento = {0}", _
                                        "- Sliding resistance = {0}", lc), NOR_EC_R1_sco), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Resistenza terreno a valle = {0}", _
                                        "- Earth resistance = {0}", lc), NOR_EC_R1_rta), Stl)
                ' The anchorage lines are added to the resistance cell, so they appear under
                ' sliding and earth resistance in the third column.
                If ESG1_tirt_si = True Then
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Ancoraggi temporanei = {0}", _
                                        "- Anchorages, temporary = {0}", lc), NOR_EC_R4_apr), Stl)
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Ancoraggi permanenti = {0}", _
                                        "- Anchorages, permanent = {0}", lc), NOR_EC_R4_ape), Stl)
                End If
                ' The combination 2 table reads NOR_EC_R1_sg, the same field as the combination 1
                ' table. When the count is positive, both tables show the same stability value.
                If STB1_Ctr_num > 0 Then
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Stabilità globale = {0}", _
                                        "- Overall stability = {0}", lc), NOR_EC_R1_sg), Stl)
                End If

            ElseIf NOR_EC_appro = ApprocciEC.approccio2 Then
                ' The EC Approach 2 table has no title row. The approach name is in the paragraph
                ' above, and the table starts directly with the column labels.
                EPar = New RelEParagrafo(rl)
                ' Unlike the table heading for Approach 1, this heading has no trailing dash.
                EPar.Inserisci(lin_txt_("  - Approccio 2 (A1+M1+R2)", _
                                        "  - Design Approach 2 (A1+M1+R2)", lc))
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                ' Tab, Rga and Cll are declared again inside this ElseIf, so they do not clash
                ' with the variables of the same names in the Approach 1 block.
                Dim Tab As New RelETabella(rl)
                Dim Rga As RelTabRiga
                Dim Cll As RelTabCella


                ' With no title row, the label row is the first row of this table, and the table
                ' has two rows in all.
                Rga = New RelTabRiga(Tab)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. sulle azioni", _
                                       "Partial factors on actions", lc), Sty_Ver)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. proprietà terreno", _
                                       "Partial factors for soil parameters", lc), Sty_Ver)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. resistenze", _
                                       "Partial resistance factors", lc), Sty_Ver)

                ' The action cell of EC Approach 2 reads the A1 fields, as in the paragraph layout
                ' of the same approach.
                Rga = New RelTabRiga(Tab)
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti/favorevole = {0}", _
                                        "- permanent/favourable = {0}", lc), NOR_EC_A1_g1f), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti/sfavorevole = {0}", _
                                        "- permanent/unfavourable = {0}", lc), NOR_EC_A1_g1s), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti non strutturali/favorevole = {0}", _
                                        "- permanent (non-structural)/favourable = {0}", lc), NOR_EC_A1_g2f), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti non strutturali/sfavorevole = {0}", _
                                        "- permanent (non-structural)/unfavourable = {0}", lc), NOR_EC_A1_g2s), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- variabili/favorevole = {0}", _
                                        "- variable/favourable = {0}", lc), NOR_EC_A1_qf), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- variabili/sfavorevole = {0}", _
                                        "- variable/unfavourable = {0}", lc), NOR_EC_A1_qs), Stl)
                ' The soil cell reads the M1 fields.
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Coesione = {0}", _
                                        "- Effective cohesion = {0}", lc), NOR_EC_M1_c), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Angolo di attrito = {0}", _
                                        "- Angle of shearing resistance = {0}", lc), NOR_EC_M1_phi), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Resistenza al taglio non drenata = {0}", _
                                        "- Undrained shear strength = {0}", lc), NOR_EC_M1_su), Stl)
                ' The resistance cell reads the R2 fields. The optional lines below are added to
                ' this cell.
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Capacità portante = {0}", _
                                        "- Bearing resistance = {0}", lc), NOR_EC_R2_cap), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Scorrimento = {0}", _
                                        "- Sliding resistance = {0}", lc), NOR_EC_R2_sco), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Resistenza terreno a valle = {0}", _
                                        "- Earth resistance = {0}", lc), NOR_EC_R2_rta), Stl)
                ' The EC Approach 2 table reads the R2 anchorage fields, matching the paragraph
                ' layout.
                If ESG1_tirt_si = True Then
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Ancoraggi temporanei = {0}", _
                                        "- Anchorages, temporary = {0}", lc), NOR_EC_R2_apr), Stl)
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Ancoraggi permanenti = {0}", _
                                        "- Anchorages, permanent = {0}", lc), NOR_EC_R2_ape), Stl)
                End If
                ' The stability line of EC Approach 2 reads NOR_EC_R2_sg, the same field as in the
                ' paragraph layout.
                If STB1_Ctr_num > 0 Then
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Stabilità globale = {0}", _
                                        "- Overall stability = {0}", lc), NOR_EC_R2_sg), Stl)
                End If

            ElseIf NOR_EC_appro = ApprocciEC.approccio3 Then
                ' The EC Approach 3 table also has no title row. Its action cell prints each
                ' factor as an A1/A2 pair, as in the paragraph layout.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(lin_txt_("  - Approccio 3 (A1 o A2+M2+R3)", _
                                        "  - Design Approach 3 (A1 or A2+M2+R3)", lc))
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(" ")

                Dim Tab As New RelETabella(rl)
                Dim Rga As RelTabRiga
                Dim Cll As RelTabCella

                ' As in EC Approach 2, the label row comes first because this table has no title
                ' row.
                Rga = New RelTabRiga(Tab)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. sulle azioni", _
                                       "Partial factors on actions", lc), Sty_Ver)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. proprietà terreno", _
                                       "Partial factors for soil parameters", lc), Sty_Ver)
                Cll = New RelTabCella(Rga)
                Cll.StileCrea()
                Cll.Stile.SfoColore = Drawing.Color.LightGray
                Cll.Inserisci(lin_txt_("Coeff. resistenze", _
                                       "Partial resistance factors", lc), Sty_Ver)

                Rga = New RelTabRiga(Tab)
                Cll = New RelTabCella(Rga)
                ' Two values are formatted into "{0} o {1}" / "{0} or {1}". The lin_txt_ choice is
                ' made first, and String.Format fills the placeholders of the chosen string.
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti/favorevole = {0} o {1}", _
                                        "- permanent/favourable = {0} or {1}", lc), NOR_EC_A1_g1f, NOR_EC_A2_g1f), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti/sfavorevole = {0} o {1}", _
                                        "- permanent/unfavourable = {0} or {1}", lc), NOR_EC_A1_g1s, NOR_EC_A2_g1s), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti non strutturali/favorevole = {0} o {1}", _
                                        "- permanent (non-structural)/favourable = {0} or {1}", lc), NOR_EC_A1_g2f, NOR_EC_A2_g2f), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- permanenti non strutturali/sfavorevole = {0} o {1}", _
                                        "- permanent (non-structural)/unfavourable = {0} or {1}", lc), NOR_EC_A1_g2s, NOR_EC_A2_g2s), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- variabili/favorevole = {0} o {1}", _
                                        "- variable/favourable = {0} or {1}", lc), NOR_EC_A1_qf, NOR_EC_A2_qf), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- variabili/sfavorevole = {0} o {1}", _
                                        "- variable/unfavourable = {0} or {1}", lc), NOR_EC_A1_qs, NOR_EC_A2_qs), Stl)
                ' The soil cell of EC Approach 3 reads the M2 fields only.
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Coesione = {0}", _
                                        "- Effective cohesion = {0}", lc), NOR_EC_M2_c), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Angolo di attrito = {0}", _
                                        "- Angle of shearing resistance = {0}", lc), NOR_EC_M2_phi), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Resistenza al taglio non drenata = {0}", _
                                        "- Undrained shear strength = {0}", lc), NOR_EC_M2_su), Stl)
                ' The resistance cell reads the R3 fields, and the optional lines below read R3 as
                ' well.
                Cll = New RelTabCella(Rga)
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Capacità portante = {0}", _
                                        "- Bearing resistance = {0}", lc), NOR_EC_R3_cap), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Scorrimento = {0}", _
                                        "- Sliding resistance = {0}", lc), NOR_EC_R3_sco), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Resistenza terreno a valle = {0}", _
                                        "- Earth resistance = {0}", lc), NOR_EC_R3_rta), Stl)
                ' The EC Approach 3 table reads the R3 anchorage fields, matching the paragraph
                ' layout.
                If ESG1_tirt_si = True Then
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Ancoraggi temporanei = {0}", _
                                        "- Anchorages, temporary = {0}", lc), NOR_EC_R3_apr), Stl)
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Ancoraggi permanenti = {0}", _
                                        "- Anchorages, permanent = {0}", lc), NOR_EC_R3_ape), Stl)
                End If
                ' The stability line reads NOR_EC_R3_sg, as in the paragraph layout.
                If STB1_Ctr_num > 0 Then
                    Cll.ACapo()
                    Cll.Inserisci(String.Format( _
                                  lin_txt_("- Stabilità globale = {0}", _
                                        "- Overall stability = {0}", lc), NOR_EC_R3_sg), Stl)
                End If

            End If
        ElseIf NOR_NTC_appro = ApprocciNTC.approccio1 Then
            ' The NTC Approach 1 tables carry the titles "Combinazione 1" and "Combinazione 2"
            ' without the STR/GEO tags. The tags appear only in the paragraph above.
            EPar = New RelEParagrafo(rl)
            EPar.Inserisci(lin_txt_("  - Approccio 1; combinazione 1 (STR) e combinazione 2 (GEO) -", _
                                    "  - Design Approach 1; combination 1 (STR) and combination 2 (GEO) -", lc))
            EPar = New RelEParagrafo(rl)
            EPar.Inserisci(" ")

            ' This NTC block sits in the outer If chain, so these declarations do not collide with
            ' the EC table variables above.
            Dim Tab As New RelETabella(rl)
            Dim Rga As RelTabRiga
            Dim Cll As RelTabCella


            ' The title row of the NTC combination 1 table has the same three cells and Riga
            ' settings as the EC title rows. Only the title text is shorter.
            Rga = New RelTabRiga(Tab)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.RigaDes = False
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(lin_txt_("Combinazione 1", _
                                   "Combination 1", lc), Sty_Art)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.RigaDes = False
            Cll.Stile.RigaSin = False
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(" ")
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.RigaDes = True
            Cll.Stile.RigaSin = False
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(" ")

            Rga = New RelTabRiga(Tab)
            Cll = New RelTabCella(Rga)
            ' As in the first EC Approach 1 table, the first label cell inserts its text before
            ' calling StileCrea and setting the fill.
            Cll.Inserisci(lin_txt_("Coeff. sulle azioni", _
                                   "Partial factors on actions", lc), Sty_Ver)
            Cll.StileCrea()
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(lin_txt_("Coeff. proprietà terreno", _
                                   "Partial factors for soil parameters", lc), Sty_Ver)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(lin_txt_("Coeff. resistenze", _
                                   "Partial resistance factors", lc), Sty_Ver)

            ' The action cell of NTC combination 1 reads the NTC A1 fields.
            Rga = New RelTabRiga(Tab)
            Cll = New RelTabCella(Rga)
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti/favorevole = {0}", _
                                    "- permanent/favourable = {0}", lc), NOR_NTC_A1_g1f), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti/sfavorevole = {0}", _
                                    "- permanent/unfavourable = {0}", lc), NOR_NTC_A1_g1s), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti non strutturali/favorevole = {0}", _
                                    "- permanent (non-structural)/favourable = {0}", lc), NOR_NTC_A1_g2f), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti non strutturali/sfavorevole = {0}", _
                                    "- permanent (non-structural)/unfavourable = {0}", lc), NOR_NTC_A1_g2s), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- variabili/favorevole = {0}", _
                                    "- variable/favourable = {0}", lc), NOR_NTC_A1_qf), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- variabili/sfavorevole = {0}", _
                                    "- variable/unfavourable = {0}", lc), NOR_NTC_A1_qs), Stl)
            ' The soil cell reads the NTC M1 fields.
            Cll = New RelTabCella(Rga)
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Coesione = {0}", _
                                    "- Effective cohesion = {0}", lc), NOR_NTC_M1_c), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Angolo di attrito = {0}", _
                                    "- Angle of shearing resistance = {0}", lc), NOR_NTC_M1_phi), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Resistenza al taglio non drenata = {0}", _
                                    "- Undrained shear strength = {0}", lc), NOR_NTC_M1_su), Stl)
            ' The resistance cell reads the NTC R1 fields. The anchorage lines below switch to R3.
            Cll = New RelTabCella(Rga)
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Capacità portante = {0}", _
                                    "- Bearing resistance = {0}", lc), NOR_NTC_R1_cap), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Scorrimento = {0}", _
                                    "- Sliding resistance = {0}", lc), NOR_NTC_R1_sco), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Resistenza terreno a valle = {0}", _
                                    "- Earth resistance = {0}", lc), NOR_NTC_R1_rta), Stl)
            ' The NTC combination 1 table reads the R3 anchorage fields while the other
            ' resistances come from R1, the same as the paragraph layout.
            If ESG1_tirt_si = True Then
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                              lin_txt_("- Ancoraggi temporanei = {0}", _
                                    "- Anchorages, temporary = {0}", lc), NOR_NTC_R3_apr), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                              lin_txt_("- Ancoraggi permanenti = {0}", _
                                    "- Anchorages, permanent = {0}", lc), NOR_NTC_R3_ape), Stl)
            End If
            ' In this table, the overall stability line shows dashes instead of a value. The
            ' paragraph layout has no overall stability row for this combination.
            If STB1_Ctr_num > 0 Then
                ' This dashed line has no placeholder, so its text goes to Inserisci directly,
                ' without String.Format.
                Cll.ACapo()
                Cll.Inserisci(lin_txt_("- Stabilità globale = - - -", _
                                        "- Overall stability = - - -", lc), Stl)
            End If

            ' Assigning a new RelETabella to Tab closes off the combination 1 table, which cannot
            ' receive further rows.
            Tab = New RelETabella(rl)
            Rga = New RelTabRiga(Tab)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.RigaDes = False
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            ' The combination 2 title in the table omits the GEO tag, which appears only in the
            ' heading paragraph.
            Cll.Inserisci(lin_txt_("Combinazione 2", _
                                   "Combination 2", lc), Sty_Art)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.RigaDes = False
            Cll.Stile.RigaSin = False
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(" ")
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.RigaDes = True
            Cll.Stile.RigaSin = False
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(" ")


            ' In this label row, every cell calls StileCrea and sets the fill before Inserisci.
            Rga = New RelTabRiga(Tab)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(lin_txt_("Coeff. sulle azioni", _
                                   "Partial factors on actions", lc), Sty_Ver)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(lin_txt_("Coeff. proprietà terreno", _
                                   "Partial factors for soil parameters", lc), Sty_Ver)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(lin_txt_("Coeff. resistenze", _
                                   "Partial resistance factors", lc), Sty_Ver)

            ' The action cell of NTC combination 2 reads the NTC A2 fields.
            Rga = New RelTabRiga(Tab)
            Cll = New RelTabCella(Rga)
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti/favorevole = {0}", _
                                    "- permanent/favourable = {0}", lc), NOR_NTC_A2_g1f), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti/sfavorevole = {0}", _
                                    "- permanent/unfavourable = {0}", lc), NOR_NTC_A2_g1s), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti non strutturali/favorevole = {0}", _
                                    "- permanent (non-structural)/favourable = {0}", lc), NOR_NTC_A2_g2f), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti non strutturali/sfavorevole = {0}", _
                                    "- permanent (non-structural)/unfavourable = {0}", lc), NOR_NTC_A2_g2s), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- variabili/favorevole = {0}", _
                                    "- variable/favourable = {0}", lc), NOR_NTC_A2_qf), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- variabili/sfavorevole = {0}", _
                                    "- variable/unfavourable = {0}", lc), NOR_NTC_A2_qs), Stl)
            ' The soil cell reads the NTC M2 fields.
            Cll = New RelTabCella(Rga)
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Coesione = {0}", _
                                    "- Effective cohesion = {0}", lc), NOR_NTC_M2_c), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Angolo di attrito = {0}", _
                                    "- Angle of shearing resistance = {0}", lc), NOR_NTC_M2_phi), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Resistenza al taglio non drenata = {0}", _
                                    "- Undrained shear strength = {0}", lc), NOR_NTC_M2_su), Stl)
            ' The resistance cell reads the NTC R2 fields, the same set as the stability line at
            ' the end of this table.
            Cll = New RelTabCella(Rga)
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Capacità portante = {0}", _
                                    "- Bearing resistance = {0}", lc), NOR_NTC_R2_cap), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Scorrimento = {0}", _
                                    "- Sliding resistance = {0}", lc), NOR_NTC_R2_sco), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Resistenza terreno a valle = {0}", _
                                    "- Earth resistance = {0}", lc), NOR_NTC_R2_rta), Stl)
            ' In this table, the anchorage lines show dashes instead of values. The paragraph
            ' layout writes no anchorage rows for NTC combination 2.
            If ESG1_tirt_si = True Then
                ' Like the dashed stability line in the combination 1 table, these anchorage lines
                ' have no placeholder and skip String.Format.
                Cll.ACapo()
                Cll.Inserisci(lin_txt_("- Ancoraggi temporanei = - - -", _
                                        "- Anchorages, temporary = - - -", lc), Stl)
                Cll.ACapo()
                Cll.Inserisci(lin_txt_("- Ancoraggi permanenti = - - -", _
                                        "- Anchorages, permanent = - - -", lc), Stl)
            End If
            ' This is the only NTC Approach 1 table line that prints a stability factor. It reads
            ' NOR_NTC_R2_sg.
            If STB1_Ctr_num > 0 Then
                Cll.ACapo()
                Cll.Inserisci(String.Format(lin_txt_("- Stabilità globale = {0}", _
                                        "- Overall stability = {0}", lc), NOR_NTC_R2_sg), Stl)
            End If
        ElseIf NOR_NTC_appro = ApprocciNTC.approccio2 Then
            ' The NTC Approach 2 table reads A1, M1 and R3 like the paragraph layout. Its
            ' stability line, further down, shows dashes instead of a value.
            EPar = New RelEParagrafo(rl)
            ' NTC Approach 2 in the table layout has a heading but no title row.
            EPar.Inserisci(lin_txt_("  - Approccio 2", _
                                    "  - Design Approach 2", lc))
            EPar = New RelEParagrafo(rl)
            EPar.Inserisci(" ")

            Dim Tab As New RelETabella(rl)
            Dim Rga As RelTabRiga
            Dim Cll As RelTabCella

            ' The label row is the first of two rows in this table.
            Rga = New RelTabRiga(Tab)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(lin_txt_("Coeff. sulle azioni", _
                                   "Partial factors on actions", lc), Sty_Ver)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(lin_txt_("Coeff. proprietà terreno", _
                                   "Partial factors for soil parameters", lc), Sty_Ver)
            Cll = New RelTabCella(Rga)
            Cll.StileCrea()
            Cll.Stile.SfoColore = Drawing.Color.LightGray
            Cll.Inserisci(lin_txt_("Coeff. resistenze", _
                                   "Partial resistance factors", lc), Sty_Ver)

            Rga = New RelTabRiga(Tab)
            ' The action cell reads the NTC A1 fields.
            Cll = New RelTabCella(Rga)
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti/favorevole = {0}", _
                                    "- permanent/favourable = {0}", lc), NOR_NTC_A1_g1f), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti/sfavorevole = {0}", _
                                    "- permanent/unfavourable = {0}", lc), NOR_NTC_A1_g1s), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti non strutturali/favorevole = {0}", _
                                    "- permanent (non-structural)/favourable = {0}", lc), NOR_NTC_A1_g2f), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- permanenti non strutturali/sfavorevole = {0}", _
                                    "- permanent (non-structural)/unfavourable = {0}", lc), NOR_NTC_A1_g2s), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- variabili/favorevole = {0}", _
                                    "- variable/favourable = {0}", lc), NOR_NTC_A1_qf), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- variabili/sfavorevole = {0}", _
                                    "- variable/unfavourable = {0}", lc), NOR_NTC_A1_qs), Stl)
            ' The soil cell reads the NTC M1 fields.
            Cll = New RelTabCella(Rga)
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Coesione = {0}", _
                                    "- Effective cohesion = {0}", lc), NOR_NTC_M1_c), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Angolo di attrito = {0}", _
                                    "- Angle of shearing resistance = {0}", lc), NOR_NTC_M1_phi), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Resistenza al taglio non drenata = {0}", _
                                    "- Undrained shear strength = {0}", lc), NOR_NTC_M1_su), Stl)
            ' The resistance cell reads the NTC R3 fields, as in the paragraph layout of this
            ' approach.
            Cll = New RelTabCella(Rga)
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Capacità portante = {0}", _
                                    "- Bearing resistance = {0}", lc), NOR_NTC_R3_cap), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Scorrimento = {0}", _
                                    "- Sliding resistance = {0}", lc), NOR_NTC_R3_sco), Stl)
            Cll.ACapo()
            Cll.Inserisci(String.Format( _
                           lin_txt_("- Resistenza terreno a valle = {0}", _
                                    "- Earth resistance = {0}", lc), NOR_NTC_R3_rta), Stl)
            ' The NTC Approach 2 table reads the R3 anchorage fields.
            If ESG1_tirt_si = True Then
                ' In this table the anchorage lines carry values from NOR_NTC_R3_apr and
                ' NOR_NTC_R3_ape, the same fields as in the paragraph layout.
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Ancoraggi temporanei = {0}", _
                                        "- Anchorages, temporary = {0}", lc), NOR_NTC_R3_apr), Stl)
                Cll.ACapo()
                Cll.Inserisci(String.Format( _
                               lin_txt_("- Ancoraggi permanenti = {0}", _
                                        "- Anchorages, permanent = {0}", lc), NOR_NTC_R3_ape), Stl)
            End If
            ' The dashes stand in for a stability factor that this approach does not print in
            ' either layout.
            If STB1_Ctr_num > 0 Then
                Cll.ACapo()
                Cll.Inserisci(lin_txt_("- Stabilità globale = - - -", _
                                       "- Overall stability = - - -", lc), Stl)
            End If
        End If

        ' This blank paragraph closes the factor section on every path: paragraph or table, EC or
        ' NTC, and any approach.
        EPar = New RelEParagrafo(rl)
        EPar.Inserisci(" ")

        'sismica
        EPar = New RelEParagrafo(rl)
        ' The seismic heading is written on every path, including when the seismic analysis was
        ' not selected. In that case a single explanatory line follows it.
        Tes = New RelTesto(lin_txt_("- Dati di progetto dell'azione sismica:", "- Design seismic action:", lc))
        ' As with the standards entries, StileCrea is called on the new RelTesto before Grassetto
        ' is set on its Stile.
        Tes.StileCrea()
        Tes.Stile.Grassetto = True
        ' The bold heading goes into the paragraph created just before Tes was built. It is the
        ' only RelTesto object in the seismic section.
        EPar.Inserisci(Tes)
        ' This blank paragraph separates the seismic heading from its content in both branches
        ' below.
        EPar = New RelEParagrafo(rl)
        EPar.Inserisci(" ")
        ' The seismic branch is chosen only by NOR_nor, not by rel_cb_17_1. Both factor layouts
        ' are therefore followed by the same seismic text.
        If NOR_nor = NormativaUsata.EC Then
            ' The EC branch uses its own flag, SSM1_Si_ec, and the fields ending in _ec. SSM1_Si
            ' does not affect this branch.
            If SSM1_Si_ec = False Then
                ' The "not performed" line is tab-indented and has no style argument, so it takes
                ' the default paragraph style, not Sty_Stan.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & lin_txt_("Verifica sismica non selezionata.", _
                                                "The seismic analysis was not performed.", lc))
            Else
                ' The parameter lines follow this sentence. Their exact set depends on SSm1_k_manI
                ' and STB1_Ctr_num.
                EPar = New RelEParagrafo(rl)
                ' The introductory sentence is tab-indented and written in the default style. The
                ' parameter lines after it use Sty_Stan.
                EPar.Inserisci(vbTab & lin_txt_("L'analisi è stata eseguita in condizioni sismiche; parametri scelti : ", _
                                                "The seismic analysis was performed with the following parameters : ", lc))
                ' An SSm1_k_manI of 3 is the case the report calls "kv and kh entered manually".
                ' In that case the site data (zone, ground type, ag and so on) is left out. The
                ' kh/kv block below is written in both cases, because it sits after this If.
                If SSm1_k_manI <> 3 Then
                    ' This blank paragraph passes Sty_Stan, unlike most blank paragraphs in the
                    ' method, which pass no style.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ", Sty_Stan)
                    ' The location line is shown only when the location string holds text.
                    If Not String.IsNullOrEmpty(SSM1_desloc_ec) Then
                        ' The location string is concatenated as it is, with no trimming, after
                        ' the language-chosen label.
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & lin_txt_("- località = ", _
                                                 "- seismic zone = ", lc) & SSM1_desloc_ec, Sty_Stan)
                    End If
                    EPar = New RelEParagrafo(rl)
                    ' The ground type comes from the enum name, with underscores shown as spaces.
                    ' The topographic value on the next line is printed by ToString() as it is.
                    EPar.Inserisci(vbTab & lin_txt_("- categoria di sottosuolo = ", "- ground type = ", lc) & SSM1_coe_ter_ec.ToString().Replace("_", " "), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & lin_txt_("- amplificazione topografica = ", "- topographic amplification = ", lc) & SSM1_coe_top_ec.ToString(), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    ' The unit " m/s^2" is fixed text. Nothing here converts the value, so
                    ' SSM1_ag_ec is printed exactly as stored.
                    EPar.Inserisci(vbTab & "- ag = " & SSM1_ag_ec.ToString() & " m/s^2", Sty_Stan)
                    ' avg is handled like ag: the fixed " m/s^2" suffix is appended, and the value
                    ' is printed as stored, with no conversion.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & "- avg = " & SSM1_avg_ec.ToString() & " m/s^2", Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    ' r is printed without a unit, unlike ag and avg.
                    EPar.Inserisci(vbTab & "- r " & SSM1_r_ec.ToString(), Sty_Stan)
                Else
                    ' In manual mode, a blank line and a notice replace the whole site-data list.
                    ' kh and kv are still printed below.
                    EPar = New RelEParagrafo(rl)
                    ' The manual branch also opens with a blank paragraph in Sty_Stan, so both
                    ' branches leave the same gap after the introductory sentence.
                    EPar.Inserisci(" ", Sty_Stan)

                    ' The manual notice has no leading tab, unlike the site-data lines it
                    ' replaces.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("- valori di kv e kh inseriti manualmente - ", _
                                            "- kv and kh values were entered manually - ", lc), Sty_Stan)
                End If
                ' STB1_Ctr_num selects one or two kh/kv pairs. When it is zero or negative, a
                ' single pair is printed without a label. When it is positive, the wall pair and
                ' the slope pair (the _sg fields) are both printed. The same count also decides
                ' whether the overall stability factor rows appear in the factor section above.
                If STB1_Ctr_num <= 0 Then
                    EPar = New RelEParagrafo(rl)
                    ' Math.Round(x, 4) keeps four decimals, for example 0.123456 becomes 0.1235.
                    ' Without a MidpointRounding argument, exact midpoints round to even.
                    ' ToString() then uses the thread's current culture, not lc, so the decimal
                    ' separator can be a comma even in an English report.
                    EPar.Inserisci(vbTab & "--> kh = " & Math.Round(SSm1_kh_ec, 4).ToString(), Sty_Stan)
                    ' kv is rounded and printed the same way as kh on the line above, and always
                    ' follows it.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & "--> kv = " & Math.Round(SSm1_kv_ec, 4).ToString(), Sty_Stan)
                Else
                    ' The labelled form prints the wall pair first and the slope pair second, with
                    ' kh before kv in each pair. The wall values come from the same fields as the
                    ' unlabelled pair.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & lin_txt_("--> kh (muro) = ", "--> kh (wall) = ", lc) & Math.Round(SSm1_kh_ec, 4).ToString(), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & lin_txt_("--> kv (muro) = ", "--> kv (wall) = ", lc) & Math.Round(SSm1_kv_ec, 4).ToString(), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    ' The slope pair reads the _sg_ec fields and is rounded to four decimals, like
                    ' the wall pair.
                    EPar.Inserisci(vbTab & lin_txt_("--> kh (pendio) = ", "--> kh (slope) = ", lc) & Math.Round(SSm1_kh_sg_ec, 4).ToString(), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & lin_txt_("--> kv (pendio) = ", "--> kv (slope) = ", lc) & Math.Round(SSm1_kv_sg_ec, 4).ToString(), Sty_Stan)
                End If
            End If

        Else
            ' The NTC branch tests SSM1_Si. When it is False, only the "not performed" line is
            ' written, and no kh/kv values appear.
            If SSM1_Si = False Then
                ' This line matches the EC "not performed" line: tab-indented, default style, and
                ' no parameters after it.
                EPar = New RelEParagrafo(rl)
                EPar.Inserisci(vbTab & lin_txt_("Verifica sismica non selezionata.", _
                                                "The seismic analysis was not performed.", lc))
            Else
                ' The NTC descriptor lines come from preformatted strings: location, service life,
                ' importance class and ULS. Any of them can be left out. Ground type, topography,
                ' ag and Fo are always printed in non-manual mode.
                EPar = New RelEParagrafo(rl)
                ' The introductory sentence is the same in both standards. What follows depends on
                ' SSm1_k_manI, the same field the EC branch tests.
                EPar.Inserisci(vbTab & lin_txt_("L'analisi è stata eseguita in condizioni sismiche; parametri scelti : ", _
                                                "The seismic analysis was performed with the following parameters : ", lc))
                ' This is the same manual-coefficient test as in the EC branch, but it runs on the
                ' fields without a suffix. The EC and NTC seismic data are separate sets of
                ' fields. Changing one set never affects what the other branch prints.
                If SSm1_k_manI <> 3 Then
                    EPar = New RelEParagrafo(rl)
                    ' As in the EC branch, the non-manual branch opens with a blank paragraph in
                    ' Sty_Stan.
                    EPar.Inserisci(" ", Sty_Stan)
                    ' Each optional descriptor line is left out when its string is Nothing or
                    ' empty. A string made only of spaces still passes this test and prints a line
                    ' with a blank value.
                    If Not String.IsNullOrEmpty(SSM1_desloc) Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & lin_txt_("- località = ", "- seismic zone = ", lc) & SSM1_desloc, Sty_Stan)
                    End If
                    ' The optional descriptor lines are written in a fixed order: location,
                    ' service life, importance class, ULS. Any one of them can be missing without
                    ' changing the order of the others.
                    If Not String.IsNullOrEmpty(SSM1_desvno) Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & lin_txt_("- vita nominale = ", "- service life = ", lc) & SSM1_desvno, Sty_Stan)
                    End If
                    ' The importance-class string is printed exactly as stored, after the label.
                    If Not String.IsNullOrEmpty(SSM1_descus) Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & lin_txt_("- classe d'uso = ", "- importance class = ", lc) & SSM1_descus, Sty_Stan)
                    End If
                    ' The ULS descriptor is the last optional line. Ground type and topographic
                    ' category follow it, and neither is optional.
                    If Not String.IsNullOrEmpty(SSM1_desslu) Then
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & lin_txt_("- SLU = ", "- ULS = ", lc) & SSM1_desslu, Sty_Stan)
                    End If
                    EPar = New RelEParagrafo(rl)
                    ' The enum name is printed with underscores turned into spaces. A member named
                    ' X_Y would appear as "X Y". Renaming enum members therefore changes the
                    ' report text.
                    EPar.Inserisci(vbTab & lin_txt_("- categoria di sottosuolo = ", "- ground type = ", lc) & SSM1_CatSott.ToString().Replace("_", " "), Sty_Stan)
                    ' Here the topographic category also has its underscores replaced, unlike the
                    ' EC branch. The Italian label reads "categoria topografica" where the EC
                    ' branch has "amplificazione topografica". The English label is the same in
                    ' both branches.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & lin_txt_("- categoria topografica = ", "- topographic amplification = ", lc) & SSM1_CatTopo.ToString().Replace("_", " "), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    ' As in the EC branch, the m/s^2 label is fixed text and SSM1_ag is not
                    ' converted.
                    EPar.Inserisci(vbTab & "- ag = " & SSM1_ag.ToString() & " m/s^2", Sty_Stan)
                    ' Fo is printed as stored, with no unit and no rounding, unlike kh and kv
                    ' below.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & "- Fo = " & SSM1_Fo.ToString(), Sty_Stan)
                    ' beta m is computed by FemLocale when the report is written. It is not read
                    ' from a stored field, so its value follows whatever state FemLocale has at
                    ' that moment.
                    Dim bm As Double = FemLocale.CalcolaBetaM_NTC()
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & "- beta m= " & bm.ToString(), Sty_Stan)
                    ' beta s is printed only when STB1_Ctr_num > 0. This matches the slope kh/kv
                    ' pair printed below, which uses the same condition.
                    If STB1_Ctr_num > 0 Then
                        ' CalcolaBetaS_NTC is called only inside this If, so it never runs when
                        ' STB1_Ctr_num is zero or negative.
                        Dim bs As Double = FemLocale.CalcolaBetaS_NTC()
                        EPar = New RelEParagrafo(rl)
                        EPar.Inserisci(vbTab & "- beta s= " & bs.ToString(), Sty_Stan)

                    End If
                Else
                    ' In the manual branch no beta value is computed, so neither FemLocale method
                    ' is called.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(" ", Sty_Stan)

                    ' The manual notice is the same text and style as in the EC branch.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(lin_txt_("- valori di kv e kh inseriti manualmente - ", _
                                            "- kv and kh values were entered manually - ", lc), Sty_Stan)
                End If
                ' This is the same rule as in the EC branch: one unlabelled kh/kv pair when there
                ' is no stability check, and a wall pair plus a slope pair otherwise.
                If STB1_Ctr_num <= 0 Then
                    EPar = New RelEParagrafo(rl)
                    ' Rounded to four decimals with Math.Round, for example 0.0987654 becomes
                    ' 0.0988. The separator follows the current culture.
                    EPar.Inserisci(vbTab & "--> kh = " & Math.Round(SSm1_kh, 4).ToString(), Sty_Stan)
                    ' kv is rounded and printed just like kh above.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & "--> kv = " & Math.Round(SSm1_kv, 4).ToString(), Sty_Stan)
                Else
                    ' The labelled NTC pairs use the same Italian and English labels and the same
                    ' order as the EC branch: wall first, then slope.
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & lin_txt_("--> kh (muro) = ", "--> kh (wall) = ", lc) & Math.Round(SSm1_kh, 4).ToString(), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & lin_txt_("--> kv (muro) = ", "--> kv (wall) = ", lc) & Math.Round(SSm1_kv, 4).ToString(), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    ' The slope kh reads SSm1_kh_sg and is rounded to four decimals.
                    EPar.Inserisci(vbTab & lin_txt_("--> kh (pendio) = ", "--> kh (slope) = ", lc) & Math.Round(SSm1_kh_sg, 4).ToString(), Sty_Stan)
                    EPar = New RelEParagrafo(rl)
                    EPar.Inserisci(vbTab & lin_txt_("--> kv (pendio) = ", "--> kv (slope) = ", lc) & Math.Round(SSm1_kv_sg, 4).ToString(), Sty_Stan)
                End If

            End If
        End If
        ' A final blank paragraph ends the chapter on every path.
        EPar = New RelEParagrafo(rl)
        EPar.Inserisci(" ")


    End Sub


End Module
End Namespace

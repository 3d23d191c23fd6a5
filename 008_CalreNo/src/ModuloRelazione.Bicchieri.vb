Imports System.Math
Imports MideVan

Partial Module ModuloRelazione
    '-------------------------------------------------------------------------------------
    '---  Verifiche per bicchieri
    '-------------------------------------------------------------------------------------
    Public Sub Cap8_4(ByVal rl As RelRelazione)

        ' Writes the socket-check chapter. For X and then Y it writes four tables: walls
        ' transverse to the load plane, walls parallel to it, the top collar reinforcement, and
        ' the collar moments. A final table covers the column bars. Every table lists only tapered
        ' sockets. Nothing is added to rl explicitly; paragraphs, tables, rows and cells are only
        ' constructed against their parent, so the order of the New calls sets the order of the
        ' output. fs and ok are scratch values shared by all tables and reset for every row.
        Dim fs As Double
        ' ok is an Integer counter rather than a Boolean, so a row can record how many of its two
        ' sub-checks failed. The verdict tests it only against zero, and the collar, moment and
        ' column-bar tables never read it.
        Dim ok As Integer
        ' c is the socket index in every loop and runs over all sockets, not only tapered ones. ic
        ' and IS1 are read only in the column-bar table, where they hold the stored indices before
        ' one is added for printing.
        Dim ic, IS1, c As Integer
        ' p and s serve only the column-bar table, as the rounded present and required areas that
        ' are printed. The safety factor in that table divides the unrounded fields instead.
        Dim p, s As Double
        ' Each of these locals is rebound many times. Rebinding does not remove the earlier
        ' element, because every paragraph, table, row and cell was attached to its parent when it
        ' was constructed; the local only points at the element being filled now.
        Dim rel1 As RelEParagrafo
        Dim tbl1 As RelETabella
        Dim cll1 As RelTabCella
        Dim txt1 As RelTesto
        Dim tit1 As RelETitolo
        Dim rig1 As RelTabRiga
        ' stilegiallo has no property changed after creation, so it carries the default text look
        ' despite its name. Only stilerosso and stileverde set a colour, and they are used only
        ' for verdicts.
        Dim stilegiallo, stilerosso, stileverde As RelStileTes
        ' stile1 is passed as the text style in nine places: the spacer before the X parallel-wall
        ' section and the unit labels in the second header row of all four collar tables.
        Dim stile1 As New RelStileTes

        ' Character height 8 is used for the unit lines under the collar headers and for the
        ' spacer paragraph before the parallel-wall section.
        stile1.CarAltezza = 8
        stilegiallo = New RelStileTes
        stilerosso = New RelStileTes
        stilerosso.CarColore = Color.Red
        stileverde = New RelStileTes
        stileverde.CarColore = Color.Green
        ' The title is constructed against rl before any paragraph, so it heads the chapter. Its
        ' second argument, 2, is passed to the title constructor as given.
        tit1 = New RelETitolo _
           ("- Verifica Bicchieri Secondo Norma C.N.R. 10025/84.", 2, rl)

        ' The notice is written only when both flags are True; And evaluates both operands. The
        ' coefficient is printed with plain ToString, so its decimal separator follows the current
        ' culture.
        If PL5_DM_ok And PL4_DM_TA_ok Then
            ' The notice is a paragraph of its own, placed between the title and the first spacer.
            ' When either flag is False it is not written, and nothing else in the chapter moves
            ' or changes.
            rel1 = New RelEParagrafo(rl)
            rel1.Inserisci _
            ("Attenzione, la verifica dei bicchieri secondo Norma C.N.R. " + _
            "10025/84 è possibile eseguirla solamente nelle verifiche a Stati " + _
            "Limite. Tuttavia si è scelto di verificarli ugualmente " + _
            "amplificando i carichi del coefficiente :" + _
            PL1_bc_arm_coeff.ToString + ".")
        End If

        ' A paragraph holding a single space serves as a vertical spacer. The same pattern
        ' separates the headings and tables throughout this chapter, so the report's spacing comes
        ' only from these paragraphs.
        rel1 = New RelEParagrafo(rl)
        rel1.Inserisci(" ")
        rel1 = New RelEParagrafo(rl)
        ' Section headings are built as a RelTesto so a style can be created on the text and made
        ' bold before the text is inserted into its paragraph. The bracketed reference at the end
        ' is part of the heading string.
        txt1 = New RelTesto("- Analisi lungo X : - verifica delle pareti trasversali al piano di sollecitazione:   [2.1.1.1]")
        txt1.StileCrea()
            txt1.Stile.Grassetto = True
        ' The bold flag is set before the text is inserted. Every section heading in this chapter
        ' follows the same three steps: create the text, create its style, then insert it.
        rel1.Inserisci(txt1)

        ' The first of these two paragraphs gets no content and stays empty. Together with the
        ' single-space paragraph after it, it sets the gap between the heading and the table
        ' below.
        rel1 = New RelEParagrafo(rl)
        rel1 = New RelEParagrafo(rl)
        rel1.Inserisci(" ")

        ' The header is two rows. First-row cells drop their bottom border and second-row cells
        ' drop their top border, so each stacked pair reads as one two-line heading. The " " cells
        ' in the second row keep both rows at eight columns.
        tbl1 = New RelETabella(rl)
        ' First header row: eight cells, each given its label and then a cell style with three
        ' settings (no bottom border, centred both ways, light grey background). This matches the
        ' eight cells every data row writes.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        ' StileCrea is called before Stile is touched, and every cell in this chapter follows that
        ' order.
        cll1.Inserisci("punto", stilegiallo)
        ' The RelStileTes passed to Inserisci is a text style. The style created by StileCrea is
        ' the cell's own style and holds cell properties such as borders, alignment and
        ' background, so each header cell uses both kinds.
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("tipo", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("F'sd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("F'rd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Fsd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Frd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' "Verificato" sits above "Si/No" in the second row. The verdict cell written for each
        ' socket holds the word and the parenthesised safety factor together.
        cll1.Inserisci("Verificato", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' "caso" heads the last column, which shows two one-based indices joined by a hyphen for
        ' each socket. In this table the cell beneath it in the second row is a blank, while most
        ' other tables pair "caso-" with "sest.".
        cll1.Inserisci("caso", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        ' Second header row, built the same way but with the top border turned off. Its eight
        ' cells line up one to one with the eight cells of the first row.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("maglia", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("bicch.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Si/No", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' This blank keeps the column count at eight under "caso". Removing it would leave the
        ' second header row one cell short of the data rows.
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray

        ' The loop visits every socket from 0 to PL1_n_plinti - 1; when that count is 0 or less,
        ' the body never runs. PL1_tipo_bicch and PL9_ver are read at index c for each visited
        ' value.
        For c = 0 To PL1_n_plinti - 1

            ' Only tapered sockets get a row, here and in every other table of this chapter. The
            ' first column is c + 1, the socket's position in the full list, so numbers skip when
            ' sockets of other types sit in between. With no tapered socket, a table holds only
            ' its header and closing row.
            If PL1_tipo_bicch(c) = tipo_bicch.rastremato Then

                ' Each qualifying socket gets one row of eight cells in the header's column order:
                ' number, label, four force values, verdict, indices. A cell skipped or added here
                ' would shift every later column out from under its header.
                rig1 = New RelTabRiga(tbl1)
                cll1 = New RelTabCella(rig1)
                ' The number comes from ToString on an Integer, so it carries no separators or
                ' decimals: socket index 11 prints "12".
                cll1.Inserisci((c + 1).ToString, stilegiallo)
                cll1 = New RelTabCella(rig1)
                ' The label is passed to String.Format as the format string itself, so it must not
                ' contain braces; a lone "{" or "}" makes String.Format throw FormatException.
                ' Unlike the later tables, no style argument is given here.
                cll1.Inserisci(String.Format(EtichettaBicchiere(c)))

                ' ok counts the failed sub-checks of this row, and fs keeps the smallest
                ' resisting/acting ratio. Both are reset for every socket, so nothing carries over
                ' from the previous row. Starting fs at positive infinity lets Min take the first
                ' real ratio. If neither acting force is positive, fs stays infinite and a passing
                ' row prints "(FS > 100)".
                ok = 0
                fs = Double.PositiveInfinity
                ' A sub-check passes when acting <= resisting, so equality passes. Both branches
                ' write the same two cells in the same style; they differ only in the ok
                ' increment. Pass or fail shows only in the "Verificato" cell. {0:0} rounds to
                ' whole numbers while the comparison uses the raw values: acting 1000.4 against
                ' resisting 1000.2 prints "1000" twice, yet the row fails.
                If (PL9_ver(c).bc_verTr_F1sd_x <= PL9_ver(c).bc_verTr_F1rd_x) Then

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_F1sd_x))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_F1rd_x))), stilegiallo)
                Else
                    ' Failing only adds one to ok. When both sub-checks fail, the row ends with ok
                    ' = 2, and the verdict treats that exactly as it treats 1.
                    ok = ok + 1

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_F1sd_x))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_F1rd_x))), stilegiallo)
                End If
                ' Only a positive acting force enters the ratio, so a zero or negative acting
                ' value never divides and never lowers fs. Example: F'sd 800 with F'rd 1200 gives
                ' 1.5, and Fsd 500 with Frd 600 gives 1.2, so the row shows "Si (FS = 1.20)". The
                ' verdict depends only on the ok count from the comparisons, never on fs.
                If PL9_ver(c).bc_verTr_F1sd_x > 0 Then fs = Min(fs, PL9_ver(c).bc_verTr_F1rd_x / PL9_ver(c).bc_verTr_F1sd_x)

                ' The second sub-check does not depend on the first. It runs and writes its two
                ' cells whatever the first result was, so a failing row still shows all four
                ' values.
                If PL9_ver(c).bc_verTr_Fsd_x <= PL9_ver(c).bc_verTr_Frd_x Then

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_Fsd_x))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_Frd_x))), stilegiallo)

                Else
                    ok = ok + 1

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_Fsd_x))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_Frd_x))), stilegiallo)
                End If
                ' Min keeps the smaller ratio, so the FS shown is the worse of the two. Example:
                ' Fsd 700 with Frd 630 fails, raises ok to 1 and gives 0.9, so the row reads "No
                ' (FS = 0.90)" even when the first ratio was 1.5.
                If PL9_ver(c).bc_verTr_Fsd_x > 0 Then fs = Min(fs, PL9_ver(c).bc_verTr_Frd_x / PL9_ver(c).bc_verTr_Fsd_x)

                If ok = 0 Then
                    ' The verdict cell receives two Inserisci calls, so the word and the
                    ' parenthesised FS share one cell, both in the verdict colour.
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("Si", stileverde)
                    ' The test is strictly greater than 100, so a ratio of exactly 100 still
                    ' prints as a number, "(FS = 100.00)". Anything larger, including the infinite
                    ' start value, becomes fixed text.
                    If fs > 100 Then
                        cll1.Inserisci(" (FS > 100)", stileverde)
                    Else
                        ' N2 gives two decimals with the current culture's separators, so 1.2
                        ' prints as "1.20" and 1234.5 as "1,234.50" under an English culture.
                        cll1.Inserisci(String.Format(" (FS = {0:N2})", fs), stileverde)
                    End If
                Else

                    ' A row with ok at 1 or 2 is written in red. It uses the same N2 format as
                    ' passing rows, so a ratio of 0.875 prints as "0.88".
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("No", stilerosso)
                    ' A failing row always prints the numeric fs, with no cap at 100.
                    cll1.Inserisci(String.Format(" (FS = {0:N2})", fs), stilerosso)
                End If

                ' The index cell is the eighth and last of the row, matching the "caso" column of
                ' the header.
                cll1 = New RelTabCella(rig1)
                ' Both indices are stored zero-based and printed one-based: stored 0 and 2 print
                ' "1-3". They come from the transverse _x fields, which are separate from the
                ' parallel-wall and collar-moment indices.
                cll1.Inserisci(String.Format("{0}-{1}", (PL9_ver(c).bc_verTr_ic_x + 1), PL9_ver(c).bc_verTr_is_x + 1), stilegiallo)
            End If
        Next
        ' This closing row is one cell spanning all 8 columns. Its bottom, right and left borders
        ' are turned off, so only its top line closes the table. The span must match the header's
        ' column count whenever a column is added or removed.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.IntervalloColonne = 8
        ' The closing cell gets a style only so its borders can be turned off. No text is ever
        ' inserted into it.
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.RigaDes = False
            cll1.Stile.RigaSin = False

        '------------------------  PARETE PARALLELA

        rel1 = New RelEParagrafo(rl)
        rel1.Inserisci(" ", stile1)
        rel1 = New RelEParagrafo(rl)
        ' Heading for the X parallel-wall table, written bold in the same way as the transverse
        ' heading.
        txt1 = New RelTesto("- Analisi lungo X : - verifica delle pareti parallele al piano di sollecitazione:   [2.1.1.2]")
        txt1.StileCrea()
            txt1.Stile.Grassetto = True
        rel1.Inserisci(txt1)

        ' This paragraph stays empty. Unlike the transverse section, no single-space paragraph
        ' follows it, so this table sits closer to its heading.
        rel1 = New RelEParagrafo(rl)
        ' A new table is constructed and tbl1 now points to it. Rows created below attach here and
        ' no longer reach the transverse table.
        tbl1 = New RelETabella(rl)
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("punto", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("tipo", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("NsSd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("NsRd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("NcSd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("NcRd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Verificato", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' The last header cell reads "caso-" over "sest." here, the pairing most tables in this
        ' chapter use for the index column.
        cll1.Inserisci("caso-", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("maglia", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("bicch.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Si/No", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' "sest." fills the eighth column of the second header row, so both header rows have eight
        ' cells.
        cll1.Inserisci("sest.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray

        ' The loop and filter are the same as in the transverse table, so both tables list the
        ' same sockets in the same order.
        For c = 0 To PL1_n_plinti - 1

            If PL1_tipo_bicch(c) = tipo_bicch.rastremato Then

                rig1 = New RelTabRiga(tbl1)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci((c + 1).ToString, stilegiallo)
                cll1 = New RelTabCella(rig1)
                ' As in the X transverse table, the label goes in without a style argument. The
                ' collar, moment and Y tables pass stilegiallo here.
                cll1.Inserisci(String.Format(EtichettaBicchiere(c)))

                ok = 0
                fs = Double.PositiveInfinity
                ' The parallel walls use the same rule as the transverse ones. NsSd is checked
                ' against NsRd, then NcSd against NcRd, and each positive acting value adds its
                ' ratio to fs.
                If (PL9_ver(c).bc_verPr_NsSd_x <= PL9_ver(c).bc_verPr_NsRd_x) Then

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NsSd_x))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NsRd_x))), stilegiallo)
                Else
                    ok = ok + 1

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NsSd_x))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NsRd_x))), stilegiallo)
                End If
                If PL9_ver(c).bc_verPr_NsSd_x > 0 Then fs = Min(fs, PL9_ver(c).bc_verPr_NsRd_x / PL9_ver(c).bc_verPr_NsSd_x)

                ' Example: NsSd 300 against NsRd 450 passes with ratio 1.5. NcSd 900 against NcRd
                ' 800 fails, so ok becomes 1 and fs drops to 0.89, and the row reads "No (FS =
                ' 0.89)".
                If (PL9_ver(c).bc_verPr_NcSd_x <= PL9_ver(c).bc_verPr_NcRd_x) Then
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NcSd_x))), stilegiallo)
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NcRd_x))), stilegiallo)
                Else
                    ok = ok + 1

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NcSd_x))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NcRd_x))), stilegiallo)
                End If
                If PL9_ver(c).bc_verPr_NcSd_x > 0 Then fs = Min(fs, PL9_ver(c).bc_verPr_NcRd_x / PL9_ver(c).bc_verPr_NcSd_x)

                ' ok is tested only against 0, so one failed sub-check or two give the same red
                ' verdict.
                If ok = 0 Then
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("Si", stileverde)
                    If fs > 100 Then
                        cll1.Inserisci(" (FS > 100)", stileverde)
                    Else
                        cll1.Inserisci(String.Format(" (FS = {0:N2})", fs), stileverde)
                    End If
                Else
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("No", stilerosso)
                    cll1.Inserisci(String.Format(" (FS = {0:N2})", fs), stilerosso)
                End If
                ' The eighth cell again holds the index pair, under the "caso-" / "sest." header.
                cll1 = New RelTabCella(rig1)
                ' These are the parallel-wall indices, independent of the transverse ones printed
                ' in the first table.
                cll1.Inserisci(String.Format("{0}-{1}", (PL9_ver(c).bc_verPr_ic_x + 1), PL9_ver(c).bc_verPr_is_x + 1), stilegiallo)
            End If
        Next
        ' Closing row for the X parallel-wall table; its span of 8 matches the eight header
        ' columns above.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.IntervalloColonne = 8
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.RigaDes = False
            cll1.Stile.RigaSin = False

        '------------------------  COLLETTO SUPERIORE

        rel1 = New RelEParagrafo(rl)
        ' Spacer paragraph before the collar heading. It has no style argument, so it is not the
        ' height-8 spacer used before the parallel-wall section.
        rel1.Inserisci(" ")
        rel1 = New RelEParagrafo(rl)
        ' Heading for the X collar section. It covers two tables: reinforcement areas first, then
        ' collar moments.
        txt1 = New RelTesto("- Analisi lungo X : - verifica del colletto superiore:   [2.1.1.1 c]")
        txt1.StileCrea()
            txt1.Stile.Grassetto = True
        rel1.Inserisci(txt1)

        ' As after the transverse heading, an empty paragraph and a single-space paragraph
        ' separate this heading from its table.
        rel1 = New RelEParagrafo(rl)
        rel1 = New RelEParagrafo(rl)
        rel1.Inserisci(" ")

        ' The collar reinforcement table has six columns, two fewer than the force tables, because
        ' it compares one pair of areas rather than two pairs of forces.
        tbl1 = New RelETabella(rl)
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("punto", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("tipo", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' "Af effettiva" and "Af richiesta" head the effective and required areas. Their
        ' second-row cells carry the unit label in stile1.
        cll1.Inserisci("Af effettiva", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Af richiesta", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Verificato", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("caso-", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("maglia", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("bicch.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' Unit row: the N3 areas below are in square centimetres for a single collar.
        cll1.Inserisci("[cmq](per singolo colletto)", stile1)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("[cmq](per singolo colletto)", stile1)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Si/No", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("sest.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray

        ' The same tapered-socket filter is used, so this table lists the same sockets as the two
        ' wall tables above.
        For c = 0 To PL1_n_plinti - 1

            If PL1_tipo_bicch(c) = tipo_bicch.rastremato Then

                rig1 = New RelTabRiga(tbl1)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci((c + 1).ToString, stilegiallo)
                cll1 = New RelTabCella(rig1)
                ' Here the label is inserted with stilegiallo, unlike the X wall tables where no
                ' style argument is given.
                cll1.Inserisci(String.Format(EtichettaBicchiere(c)), stilegiallo)

                cll1 = New RelTabCella(rig1)
                ' N3 prints three decimals with the current culture's separators, so 4.52 prints
                ' as "4.520" and 1234.5 as "1,234.500" under an English culture.
                cll1.Inserisci((String.Format("{0:N3}", (PL9_ver(c).bc_verTr_Af_ef_circ_tr_x))), stilegiallo)

                cll1 = New RelTabCella(rig1)
                ' The required area is printed before the comparison, so both areas show whatever
                ' the verdict turns out to be.
                cll1.Inserisci((String.Format("{0:N3}", (PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_x))), stilegiallo)

                ' Collar reinforcement passes when the effective area is at least the required
                ' one, and FS is effective/required. This is the reverse orientation of the force
                ' tables, where the acting value sits on the left. Example: 4.520 effective
                ' against 3.390 required passes with FS = 1.33.
                If PL9_ver(c).bc_verTr_Af_ef_circ_tr_x >= PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_x Then
                    ' This verdict is a single comparison. Neither ok nor fs is touched here, and
                    ' the FS printed is computed directly from the two area fields.
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("Si", stileverde)
                    ' A required area of zero or less skips the division and prints "(FS > 100)".
                    ' The failing branch divides with no such test. There the required area
                    ' exceeds the effective one, so it is positive whenever the effective area is
                    ' not negative.
                    If PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_x <= 0 Then
                        cll1.Inserisci(" (FS > 100)", stileverde)
                    Else
                        cll1.Inserisci(String.Format(" (FS = {0:N2})", PL9_ver(c).bc_verTr_Af_ef_circ_tr_x / PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_x), stileverde)
                    End If
                Else
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("No", stilerosso)
                    ' When both areas are positive, a failing row prints a factor below 1.
                    ' Example: 2.260 effective against 3.390 required prints "No (FS = 0.67)".
                    cll1.Inserisci(String.Format(" (FS = {0:N2})", PL9_ver(c).bc_verTr_Af_ef_circ_tr_x / PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_x), stilerosso)
                End If

                cll1 = New RelTabCella(rig1)
                ' The collar reinforcement rows reuse the transverse-wall indices, so the pair
                ' shown is the one stored for the transverse check.
                cll1.Inserisci(String.Format("{0}-{1}", (PL9_ver(c).bc_verTr_ic_x + 1), PL9_ver(c).bc_verTr_is_x + 1), stilegiallo)
            End If
        Next
        ' Closing row for the X collar reinforcement table.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        ' The span is 6 because the collar tables have six columns.
        cll1.IntervalloColonne = 6
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.RigaDes = False
            cll1.Stile.RigaSin = False
        ' Only a spacer separates the reinforcement table from the collar-moment table, so both
        ' sit under the single collar heading above.
        rel1 = New RelEParagrafo(rl)
        rel1.Inserisci(" ")

        ' tbl1 now points to the collar-moment table, which also has six columns.
        tbl1 = New RelETabella(rl)
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("punto", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("tipo", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Mom. agente", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Mom. resist.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' "FS" heads a column that holds only the stored factor. Its colour, not a separate word,
        ' shows whether the check passed.
        cll1.Inserisci("FS", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' In the X moment table "caso" sits over a blank, while the Y moment table puts "caso-"
        ' over "sest.".
        cll1.Inserisci("caso", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("maglia", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("bicch.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray

        cll1 = New RelTabCella(rig1)
        ' Unit row: the moments below are whole numbers in daN·cm for the upper ring.
        cll1.Inserisci("[daN*cm](cerch.alta)", stile1)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("[daN*cm](cerch.alta)", stile1)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        ' The loop and filter are the same again, so the collar-moment rows line up socket by
        ' socket with the reinforcement rows above.
        For c = 0 To PL1_n_plinti - 1

            If PL1_tipo_bicch(c) = tipo_bicch.rastremato Then

                rig1 = New RelTabRiga(tbl1)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci((c + 1).ToString, stilegiallo)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci(String.Format(EtichettaBicchiere(c)), stilegiallo)

                cll1 = New RelTabCella(rig1)
                ' The acting and resisting moments are printed rounded to whole numbers with
                ' {0:0}. Neither takes part in the verdict, which reads only the stored factor.
                cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_ver_Cer_MomAg_x))), stilegiallo)

                cll1 = New RelTabCella(rig1)
                cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_ver_Cer_MomRes_x))), stilegiallo)

                ' The moment safety factor is read as stored, not derived from the two moments
                ' printed beside it. It passes at 1 or more, and any value above 100, infinity
                ' included, prints "> 100". A failing value prints red with three decimals instead
                ' of two. A NaN fails the >= 1 test, because every comparison with NaN is False,
                ' and so lands in the red branch. This table has no separate verdict column; the
                ' colour of the FS cell carries it.
                If PL9_ver(c).bc_ver_Cer_Fs_x >= 1 Then
                    cll1 = New RelTabCella(rig1)
                    ' A factor of exactly 100 is not above 100, so it prints as "100.00".
                    If PL9_ver(c).bc_ver_Cer_Fs_x > 100 Then
                        cll1.Inserisci("> 100", stileverde)
                    Else
                        ' A passing factor of 2.5 prints "2.50" in green.
                        cll1.Inserisci(String.Format("{0:N2}", PL9_ver(c).bc_ver_Cer_Fs_x), stileverde)
                    End If
                Else
                    cll1 = New RelTabCella(rig1)
                    ' A failing factor of 0.85 prints "0.850" in red.
                    cll1.Inserisci((String.Format("{0:N3}", (PL9_ver(c).bc_ver_Cer_Fs_x))), stilerosso)

                End If

                cll1 = New RelTabCella(rig1)
                ' These are the collar-moment indices (Cer), which can differ from the wall-check
                ' indices of the same socket.
                cll1.Inserisci(String.Format("{0}-{1}", (PL9_ver(c).bc_ver_Cer_ic_x + 1), PL9_ver(c).bc_ver_Cer_is_x + 1), stilegiallo)
            End If
        Next
        ' Closing row for the X collar-moment table; its span of 6 matches its six columns.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.IntervalloColonne = 6
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.RigaDes = False
            cll1.Stile.RigaSin = False

        '---------------------------------------------------------------------
        '                 PARETI Y
        '---------------------------------------------------------------------
        '------------------------  PARETE TRASVERSALE

        rel1 = New RelEParagrafo(rl)
        ' Spacer paragraph that ends the X section before the Y transverse heading.
        rel1.Inserisci(" ")

        rel1 = New RelEParagrafo(rl)
        ' Heading for the Y transverse-wall table. Its bracketed reference is the same as the X
        ' one; only the direction word differs.
        txt1 = New RelTesto("- Analisi lungo Y : - verifica delle pareti trasversali al piano di sollecitazione:   [2.1.1.1]")
        txt1.StileCrea()
            txt1.Stile.Grassetto = True
        rel1.Inserisci(txt1)

        ' An empty paragraph and a single-space paragraph again separate the heading from the
        ' table.
        rel1 = New RelEParagrafo(rl)
        rel1 = New RelEParagrafo(rl)
        rel1.Inserisci(" ")

        ' New table for the Y transverse walls, with the same eight columns as its X counterpart.
        tbl1 = New RelETabella(rl)
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("punto", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("tipo", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("F'sd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("F'rd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Fsd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Frd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Verificato", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' The header here reads "caso-" where the X transverse table has "caso". This is header
        ' text only; the data come from the _y index fields either way.
        cll1.Inserisci("caso-", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("maglia", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("bicch.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Si/No", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("sest.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        ' The same loop and filter as the X tables, so the Y rows list the same sockets in the
        ' same order.
        For c = 0 To PL1_n_plinti - 1

            If PL1_tipo_bicch(c) = tipo_bicch.rastremato Then

                rig1 = New RelTabRiga(tbl1)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci("" + (c + 1).ToString, stilegiallo)
                cll1 = New RelTabCella(rig1)
                ' Unlike the X transverse table, the label here is inserted with stilegiallo.
                cll1.Inserisci(String.Format(EtichettaBicchiere(c)), stilegiallo)

                ok = 0
                fs = Double.PositiveInfinity
                ' The Y tables repeat the X logic on the _y fields. A change to a rule in one
                ' direction has to be repeated in the other.
                If (PL9_ver(c).bc_verTr_F1sd_y <= PL9_ver(c).bc_verTr_F1rd_y) Then

                    ' The cells are written in the same order as in X: F'sd, F'rd, then Fsd and
                    ' Frd, each pair followed by its ratio update.
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_F1sd_y))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_F1rd_y))), stilegiallo)
                Else
                    ok = ok + 1

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_F1sd_y))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_F1rd_y))), stilegiallo)
                End If
                ' Example: F'sd 1000 with F'rd 1500 gives 1.5. If Fsd is 0, its ratio is skipped,
                ' so fs stays 1.5 and a passing row reads "Si (FS = 1.50)".
                If PL9_ver(c).bc_verTr_F1sd_y > 0 Then fs = Min(fs, PL9_ver(c).bc_verTr_F1rd_y / PL9_ver(c).bc_verTr_F1sd_y)

                If PL9_ver(c).bc_verTr_Fsd_y <= PL9_ver(c).bc_verTr_Frd_y Then

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_Fsd_y))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_Frd_y))), stilegiallo)
                Else
                    ok = ok + 1

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_Fsd_y))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verTr_Frd_y))), stilegiallo)
                End If
                ' The last ratio update for the Y transverse row. fs now holds the smaller of the
                ' two ratios, or positive infinity when neither acting value is positive.
                If PL9_ver(c).bc_verTr_Fsd_y > 0 Then fs = Min(fs, PL9_ver(c).bc_verTr_Frd_y / PL9_ver(c).bc_verTr_Fsd_y)

                If ok = 0 Then
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("Si", stileverde)
                    If fs > 100 Then
                        cll1.Inserisci(" (FS > 100)", stileverde)
                    Else
                        cll1.Inserisci(String.Format(" (FS = {0:N2})", fs), stileverde)
                    End If
                Else
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("No", stilerosso)
                    cll1.Inserisci(String.Format(" (FS = {0:N2})", fs), stilerosso)
                End If

                cll1 = New RelTabCella(rig1)
                ' The Y transverse indices come from the _y fields and are printed one-based, as
                ' in X.
                cll1.Inserisci(String.Format("{0}-{1}", (PL9_ver(c).bc_verTr_ic_y + 1), PL9_ver(c).bc_verTr_is_y + 1), stilegiallo)
            End If
        Next
        ' Closing row for the Y transverse-wall table, spanning all eight columns.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.IntervalloColonne = 8
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.RigaDes = False
            cll1.Stile.RigaSin = False

        '------------------------  PARETE PARALLELA

        rel1 = New RelEParagrafo(rl)
        ' This spacer has no style argument, unlike the height-8 spacer before the X parallel-wall
        ' section.
        rel1.Inserisci(" ")
        rel1 = New RelEParagrafo(rl)
        txt1 = New RelTesto("- Analisi lungo Y : - verifica delle pareti parallele al piano di sollecitazione:   [2.1.1.2]")
        txt1.StileCrea()
            txt1.Stile.Grassetto = True
        rel1.Inserisci(txt1)

        ' As in X, this paragraph stays empty and no single-space paragraph follows it.
        rel1 = New RelEParagrafo(rl)
        ' New table for the Y parallel walls. From here on, rows attach to it.
        tbl1 = New RelETabella(rl)
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("punto", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("tipo", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("NsSd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("NsRd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("NcSd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("NcRd", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Verificato", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("caso-", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("maglia", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("bicch.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Si/No", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("sest.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray

        ' The same loop and filter as the X parallel table.
        For c = 0 To PL1_n_plinti - 1

            If PL1_tipo_bicch(c) = tipo_bicch.rastremato Then

                rig1 = New RelTabRiga(tbl1)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci("" + (c + 1).ToString, stilegiallo)
                cll1 = New RelTabCella(rig1)
                ' The label takes stilegiallo here, while the X parallel table inserts it without
                ' a style.
                cll1.Inserisci(String.Format(EtichettaBicchiere(c)), stilegiallo)

                ok = 0
                fs = Double.PositiveInfinity
                ' The Y parallel check mirrors X: NsSd against NsRd, then NcSd against NcRd, with
                ' equality passing and positive acting values feeding fs.
                If (PL9_ver(c).bc_verPr_NsSd_y <= PL9_ver(c).bc_verPr_NsRd_y) Then

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NsSd_y))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NsRd_y))), stilegiallo)
                Else
                    ok = ok + 1

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NsSd_y))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NsRd_y))), stilegiallo)
                End If
                If PL9_ver(c).bc_verPr_NsSd_y > 0 Then fs = Min(fs, PL9_ver(c).bc_verPr_NsRd_y / PL9_ver(c).bc_verPr_NsSd_y)

                If (PL9_ver(c).bc_verPr_NcSd_y <= PL9_ver(c).bc_verPr_NcRd_y) Then
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NcSd_y))), stilegiallo)
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NcRd_y))), stilegiallo)
                Else
                    ok = ok + 1

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NcSd_y))), stilegiallo)

                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_verPr_NcRd_y))), stilegiallo)
                End If
                ' Example: NcSd 400 with NcRd 1000 gives 2.5. If the earlier Ns ratio was 1.8, fs
                ' ends at 1.8 and a passing row reads "Si (FS = 1.80)".
                If PL9_ver(c).bc_verPr_NcSd_y > 0 Then fs = Min(fs, PL9_ver(c).bc_verPr_NcRd_y / PL9_ver(c).bc_verPr_NcSd_y)

                If ok = 0 Then
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("Si", stileverde)
                    If fs > 100 Then
                        cll1.Inserisci(" (FS > 100)", stileverde)
                    Else
                        cll1.Inserisci(String.Format(" (FS = {0:N2})", fs), stileverde)
                    End If
                Else
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("No", stilerosso)
                    cll1.Inserisci(String.Format(" (FS = {0:N2})", fs), stilerosso)
                End If
                cll1 = New RelTabCella(rig1)
                ' The Y parallel-wall indices are printed one-based, as in the other tables.
                cll1.Inserisci(String.Format("{0}-{1}", (PL9_ver(c).bc_verPr_ic_y + 1), PL9_ver(c).bc_verPr_is_y + 1), stilegiallo)
            End If
        Next
        ' Closing row for the Y parallel-wall table.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.IntervalloColonne = 8
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.RigaDes = False
            cll1.Stile.RigaSin = False

        '------------------------  COLLETTO SUPERIORE

        rel1 = New RelEParagrafo(rl)
        ' Spacer before the Y collar heading, without the height-8 style.
        rel1.Inserisci(" ")
        rel1 = New RelEParagrafo(rl)
        txt1 = New RelTesto("- Analisi lungo Y : - verifica del colletto superiore:   [2.1.1.1 c]")
        txt1.StileCrea()
            txt1.Stile.Grassetto = True
        rel1.Inserisci(txt1)

        rel1 = New RelEParagrafo(rl)
        rel1 = New RelEParagrafo(rl)
        rel1.Inserisci(" ")
        ' Y collar reinforcement table, six columns with the same headers as the X one.
        tbl1 = New RelETabella(rl)
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("punto", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("tipo", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Af effettiva", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Af richiesta", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Verificato", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("caso-", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("maglia", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("bicch.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("[cmq](per singolo colletto)", stile1)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("[cmq](per singolo colletto)", stile1)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Si/No", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("sest.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        ' The same tapered-socket filter again.
        For c = 0 To PL1_n_plinti - 1

            If PL1_tipo_bicch(c) = tipo_bicch.rastremato Then

                rig1 = New RelTabRiga(tbl1)

                cll1 = New RelTabCella(rig1)
                cll1.Inserisci((c + 1).ToString, stilegiallo)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci(String.Format(EtichettaBicchiere(c)), stilegiallo)

                cll1 = New RelTabCella(rig1)
                ' The Y areas use N3, like X: 3.39 prints "3.390".
                cll1.Inserisci((String.Format("{0:N3}", (PL9_ver(c).bc_verTr_Af_ef_circ_tr_y))), stilegiallo)

                cll1 = New RelTabCella(rig1)
                cll1.Inserisci((String.Format("{0:N3}", (PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_y))), stilegiallo)

                ' Same rule and guard as the X collar check: effective >= required passes, and FS
                ' = effective/required.
                If PL9_ver(c).bc_verTr_Af_ef_circ_tr_y >= PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_y Then
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("Si", stileverde)
                    If PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_y <= 0 Then
                        cll1.Inserisci(" (FS > 100)", stileverde)
                    Else
                        cll1.Inserisci(String.Format(" (FS = {0:N2})", PL9_ver(c).bc_verTr_Af_ef_circ_tr_y / PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_y), stileverde)
                    End If
                Else
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("No", stilerosso)
                    ' As in X, the failing branch prints the effective/required ratio. Example:
                    ' 1.500 effective against 2.000 required prints "No (FS = 0.75)".
                    cll1.Inserisci(String.Format(" (FS = {0:N2})", PL9_ver(c).bc_verTr_Af_ef_circ_tr_y / PL9_ver(c).bc_verTr_Af_ef_circ_tr_ric_y), stilerosso)
                End If
                cll1 = New RelTabCella(rig1)
                ' As in X, the collar reinforcement rows show the transverse-wall indices.
                cll1.Inserisci(String.Format("{0}-{1}", (PL9_ver(c).bc_verTr_ic_y + 1), PL9_ver(c).bc_verTr_is_y + 1), stilegiallo)
            End If
        Next
        ' Closing row for the Y collar reinforcement table, spanning six columns.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.IntervalloColonne = 6
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.RigaDes = False
            cll1.Stile.RigaSin = False

        rel1 = New RelEParagrafo(rl)
        rel1.Inserisci(" ")
        ' Y collar-moment table. Like X, it follows only a spacer under the Y collar heading.
        tbl1 = New RelETabella(rl)
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("punto", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("tipo", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Mom. agente", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' The header reads "Mom. resis." here and "Mom. resist." in the X table. Only the label
        ' differs; the column holds the resisting moment in both.
        cll1.Inserisci("Mom. resis.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("FS", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("caso-", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("maglia", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("bicch.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray

        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("[daN*cm](cerch.alta)", stile1)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("[daN*cm](cerch.alta)", stile1)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci(" ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        ' In this table "sest." sits under "caso-", where the X moment table has a blank.
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("sest.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        ' The same loop and filter, so the Y moment rows line up with the Y reinforcement rows.
        For c = 0 To PL1_n_plinti - 1

            If PL1_tipo_bicch(c) = tipo_bicch.rastremato Then

                rig1 = New RelTabRiga(tbl1)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci((c + 1).ToString, stilegiallo)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci(String.Format(EtichettaBicchiere(c)), stilegiallo)

                cll1 = New RelTabCella(rig1)
                ' The Y moments are rounded to whole numbers for display only, as in X.
                cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_ver_Cer_MomAg_y))), stilegiallo)

                cll1 = New RelTabCella(rig1)
                cll1.Inserisci((String.Format("{0:0}", (PL9_ver(c).bc_ver_Cer_MomRes_y))), stilegiallo)

                ' Same thresholds as in X: 1 for passing, and above 100 shown as "> 100".
                If PL9_ver(c).bc_ver_Cer_Fs_y >= 1 Then
                    cll1 = New RelTabCella(rig1)
                    If PL9_ver(c).bc_ver_Cer_Fs_y > 100 Then
                        cll1.Inserisci("> 100", stileverde)
                    Else
                        cll1.Inserisci(String.Format("{0:N2}", PL9_ver(c).bc_ver_Cer_Fs_y), stileverde)
                    End If
                Else
                    cll1 = New RelTabCella(rig1)
                    ' A failing Y factor prints in red with three decimals: 0.5 prints "0.500".
                    cll1.Inserisci((String.Format("{0:N3}", (PL9_ver(c).bc_ver_Cer_Fs_y))), stilerosso)

                End If

                cll1 = New RelTabCella(rig1)
                ' The Y collar-moment indices are printed one-based, like all other index pairs.
                cll1.Inserisci(String.Format("{0}-{1}", (PL9_ver(c).bc_ver_Cer_ic_y + 1), PL9_ver(c).bc_ver_Cer_is_y + 1), stilegiallo)
            End If

        Next
        ' Closing row for the Y collar-moment table.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.IntervalloColonne = 6
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.RigaDes = False
            cll1.Stile.RigaSin = False

        '---------------------------------------------------------------------
        '          VERIFICA DELL'ARMATURA DEL PILASTRINO
        '               IN CONCOMITANZA DELLE SOLLECITAZIONI IN
        '                                ENTRAMBE LE DIREZIONI
        '---------------------------------------------------------------------
        rel1 = New RelEParagrafo(rl)
        ' This is the only table not split by direction; each tapered socket gets one row.
        txt1 = New RelTesto("- Verifica dell'armatura del pilastrino in concomitanza di sollecitazioni in entrambe le direzioni:")
        ' The heading is bold, like the section headings above, but it carries no bracketed
        ' reference.
        txt1.StileCrea()
            txt1.Stile.Grassetto = True
        rel1.Inserisci(txt1)
        ' An empty paragraph followed by a single-space paragraph sets the gap before the table,
        ' as in the other sections.
        rel1 = New RelEParagrafo(rl)
        rel1 = New RelEParagrafo(rl)
        rel1.Inserisci(" ")
        ' The column-bar table has five columns: socket number, present area, required area,
        ' indices and verdict.
        tbl1 = New RelETabella(rl)
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("punto", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' Both of these header cells read "Area ferri pil."; the second row's "presente" and
        ' "richiesta" tell the two columns apart.
        cll1.Inserisci("Area ferri pil.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Area ferri pil.", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        ' The trailing spaces belong to the header text only. Beneath it sits "sestetto", spelled
        ' out here where other tables use "sest.".
        cll1.Inserisci("caso -  ", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("verificato", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        '------------------ TITOLO
        rig1 = New RelTabRiga(tbl1)
        ' Second header row of the column-bar table. Its five cells line up with the five of the
        ' first row.
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("maglia", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("presente", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("richiesta", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("sestetto", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray
        cll1 = New RelTabCella(rig1)
        cll1.Inserisci("Si/No", stilegiallo)
        cll1.StileCrea()
            cll1.Stile.RigaSup = False
            cll1.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cll1.Stile.SfoColore = Color.LightGray

        ' The same loop and filter as every other table, so the column-bar rows list the same
        ' sockets.
        For c = 0 To PL1_n_plinti - 1

            If PL1_tipo_bicch(c) = tipo_bicch.rastremato Then


                ' p and s are rounded only for display. Math.Round uses banker's rounding by
                ' default, so 2.25 becomes 2.2. ToString then drops trailing zeros, so 3.0 prints
                ' as "3". The FS below uses the unrounded fields.
                p = (Math.Round(PL9_ver(c).bc_verTr_Af_ef_pil_x, 1))
                s = (Math.Round(PL9_ver(c).bc_ver_pil_aferminpil, 1))

                ' ic and IS1 are copied into locals only to build the index string below.
                ic = (PL9_ver(c).bc_ver_pil_aferminpil_ic)
                IS1 = (PL9_ver(c).bc_ver_pil_aferminpil_is)

                ' Each row writes five cells: number, present area, required area, indices,
                ' verdict.
                rig1 = New RelTabRiga(tbl1)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci(((c + 1).ToString), stilegiallo)
                cll1 = New RelTabCella(rig1)
                ' Default ToString follows the current culture, so the decimal separator is a
                ' comma under cultures that use one.
                cll1.Inserisci(((p).ToString), stilegiallo)
                cll1 = New RelTabCella(rig1)
                cll1.Inserisci(((s).ToString), stilegiallo)
                cll1 = New RelTabCella(rig1)
                ' Here the socket indices come before the verdict, matching the header's "caso -"
                ' / "sestetto" column ahead of "verificato". They are stored zero-based and shown
                ' one-based.
                cll1.Inserisci(String.Format("{0}-{1}", (ic + 1), IS1 + 1), stilegiallo)
                ' The verdict comes from the stored flag, not from comparing p and s. After
                ' rounding to one decimal, the two printed areas can look equal even though the
                ' flag decides differently.
                If PL9_ver(c).bc_ver_pil_aferminpil_ok Then
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("Si", stileverde)
                    ' A required area of zero or less prints "(FS > 100)" without dividing. The
                    ' failing branch divides with no such test. With Double operands, a zero
                    ' divisor gives infinity or NaN there rather than an exception.
                    If PL9_ver(c).bc_ver_pil_aferminpil <= 0 Then
                        cll1.Inserisci(" (FS > 100)", stileverde)
                    Else
                        ' The present area always comes from the _x field, while the required area
                        ' is the single bc_ver_pil_aferminpil value. Example: 6.03 present over
                        ' 4.52 required gives FS = 1.33.
                        cll1.Inserisci(String.Format(" (FS = {0:N2})", PL9_ver(c).bc_verTr_Af_ef_pil_x / PL9_ver(c).bc_ver_pil_aferminpil), stileverde)
                    End If
                Else
                    cll1 = New RelTabCella(rig1)
                    cll1.Inserisci("No", stilerosso)
                    ' A failing row prints the ratio with no guard. Example: 3.39 present over
                    ' 4.52 required prints "No (FS = 0.75)".
                    cll1.Inserisci(String.Format(" (FS = {0:N2})", PL9_ver(c).bc_verTr_Af_ef_pil_x / PL9_ver(c).bc_ver_pil_aferminpil), stilerosso)
                End If

            End If
        Next
        ' Closing row of the last table; nothing is written to rl after it.
        rig1 = New RelTabRiga(tbl1)
        cll1 = New RelTabCella(rig1)
        ' The span is 5 to match the five columns of the column-bar table.
        cll1.IntervalloColonne = 5
        cll1.StileCrea()
            cll1.Stile.RigaInf = False
            cll1.Stile.RigaDes = False
            cll1.Stile.RigaSin = False

    End Sub

End Module

Namespace TorreVik
Partial Module Relazione

    ''' <summary>
    ''' Writes the structural-checks chapter into rl. Every heading, paragraph, table and chart is
    ''' appended to rl in the order it is created here, so moving a block moves it in the report. lc
    ''' picks the language of each lin_txt_ pair. The sections are: pressures and charts (only if
    ''' rel_cb_22_1), then stem and footing force and check tables for every case, then
    ''' displacements (only if rel_cb_24), then tiebacks (only if ESG1_tirt_si), then pile-head
    ''' actions (only if ESG1_pali_si).
    ''' </summary>
    Public Sub Cap_VerStr(ByVal rl As MideVan.RelRelazione, ByVal lc As String)

        ' lin, tit, tab, ril, cel and img are handles that are reassigned again and again. Each
        ' constructor is given its parent (rl, a table or a row), so the element stays in the
        ' report after the variable moves on. This is why tit is assigned many times here and
        ' never read back.
        Dim lin As MideVan.RelEParagrafo
        Dim tit As MideVan.RelETitolo
        ' tab is the table that every following New RelTabRiga(tab) joins, and ril is the row that
        ' every New RelTabCella(ril) joins. Each block opens a new table with New RelETabella(rl)
        ' before its first row, so rows land in the table of the current block and never in the
        ' previous one.
        Dim tab As MideVan.RelETabella
        Dim ril As MideVan.RelTabRiga
        ' cel is the current cell. Styled cells call cel.StileCrea() before any cel.Stile property
        ' is set. Plain value cells skip StileCrea and take only the text style passed to
        ' Inserisci.
        Dim cel As MideVan.RelTabCella
        Dim img As MideVan.RelEImmagine
        ' s is the 0-based case index, reused by each per-case loop of the chapter. o is the row
        ' count of the pressure table only. Each For restarts s at 0, so no loop depends on where
        ' the previous one left it.
        Dim s, o As Integer
        ' rr is set for masonry walls only. It records whether some stem node of the current case
        ' has a minimum stress of zero or less, and it picks the note appended under the stem
        ' bending caption.
        Dim rr As Boolean
        ' txt holds the temporary path of the chart being built. It is overwritten for every
        ' chart, so each RelEImmagine must be created right after the Img_ call that wrote to the
        ' same path.
        Dim txt As String
        Dim uc As MideVan.UMisConvenzioni
        Dim UT As MideVan.UMis.OpzTesto
        ' enc becomes True when a stem or flange table is started for the current case. Together
        ' with enc_fnd it decides the stem force chart and the "no verifications" note at the end
        ' of each case.
        Dim enc As Boolean
        ' enc_fnd has the same role for the footing tables (bending, shear and service stresses).
        ' It decides the footing force chart and, with enc, the closing note.
        Dim enc_fnd As Boolean
        ' These four values are written only through the longer RisultatiPerCaso calls in the
        ' tieback section. There each call returns the factor of one check for one tieback.
        Dim df_fsa, df_sol, df_fsb, df_dst As Double
        Dim og As New OpzioniDisegno

        ' std9 is the small 8-point face used for units and captions. sdt2 and std1 are bold.
        Dim std9 As New MideVan.RelStileTes : std9.CarAltezza = 8
        Dim etx9 As New MideVan.RelStileTes : etx9.CarAltezza = 8 : etx9.CarColore = Drawing.Color.Red
        ' std is the plain style given to every numeric data cell and to most result lines of the
        ' chapter.
        Dim std As New MideVan.RelStileTes
        ' sdt2 is used for table titles, the bold headings of the anchor checks, the tieback names
        ' and the pile table header cells.
        Dim sdt2 As New MideVan.RelStileTes : sdt2.Grassetto = True
        ' sok and ser colour the verdict text, and osg and osr colour the factor values. The two
        ' pairs use the same colours but are separate objects, so changing one pair leaves the
        ' other unchanged.
        Dim sok As New MideVan.RelStileTes : sok.CarColore = Drawing.Color.Green
        Dim ser As New MideVan.RelStileTes : ser.CarColore = Drawing.Color.Red
        Dim osg As New MideVan.RelStileTes : osg.CarColore = Drawing.Color.Green
        Dim osr As New MideVan.RelStileTes : osr.CarColore = Drawing.Color.Red
        Dim std1 As New MideVan.RelStileTes : std1.Grassetto = True

        uc = MideVan.UMisConvenzioni.Predefinito
        UT = MideVan.UMis.OpzTesto.Predefinito

        ' Heading levels: 2 for the chapter, 3 for each section, 4 for each case.
        tit = New MideVan.RelETitolo(lin_txt_("- Verifiche Strutturali", "- Wall structural analysis", lc), 2, rl)
        lin = New MideVan.RelEParagrafo(rl)
        ' A paragraph holding a single space is used throughout as a blank spacer line.
        lin.Inserisci(" ")

        '--------------------------------------------------------------------------------------------
        If rel_cb_22_1 = False Then GoTo salta_sollecitazioni
        '--------------------------------------------------------------------------------------------

        tit = New MideVan.RelETitolo(lin_txt_("- Diagrammi delle Spinte e Pressioni", _
                                              "- Charts of backfill forces and pressures", _
                                              lc), 3, rl)

        '--------------------------------------------------------------------------------------------
        ' inizio ciclo "per ciascun caso (s)"
        '--------------------------------------------------------------------------------------------
        For s = 0 To CAS1_num - 1

            ' Case titles read "- Case 2 ( name [ type ] - description )" with a 1-based number.
            ' The same pattern is repeated in every caption of this chapter.
            tit = New MideVan.RelETitolo(lin_txt_("- Caso ", "- Case ", lc) & (s + 1).ToString & _
                                         " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                         " ] - " & CAS1_desc(s) & " )", 4, rl)
            ' This spacer separates the case title from what follows, which is either the
            ' instability message or the pressure table.
            lin = New MideVan.RelEParagrafo(rl)
            lin.Inserisci(" ")

            ' This check runs only inside the pressure loop, and that loop runs only when
            ' rel_cb_22_1 is True. A negative RIS_ER_fs for any case leaves the whole Sub at once.
            ' Later cases and every later section are then missing from the chapter: internal
            ' forces, displacements, tiebacks and piles. When the pressure section is switched
            ' off, this test is never made.
            If RIS_ER_fs(s) < 0 Then

                ' The warning is written without a style argument, so unlike the verdict texts it
                ' is not given the red ser style.
                lin = New MideVan.RelEParagrafo(rl)
                lin.Inserisci("Muro Instabile!!!")

                ' Exit Sub also skips the labels below, so nothing after this point is written for
                ' any case.
                Exit Sub

            End If

            '--------------------------------------------------------------------------------------------
            ' elevazione / fondazione
            tab = New MideVan.RelETabella(rl) : ril = New MideVan.RelTabRiga(tab)
            '--------------------------------------------------------------------------------------------

            cel = New MideVan.RelTabCella(ril)
            ' The stem heading spans its 3 columns: level, pressure and force. Footing columns are
            ' added only without piles. With seepage, an empty shaded cell is added for the fourth
            ' footing column instead of widening the footing span, so each header row keeps the
            ' same total width.
            cel.Inserisci(lin_txt_("Elevazione", "Stem", lc), sdt2)
            ' The span of 3 matches the level, pressure and force cells that every later row adds
            ' for the stem, including the empty filler cells past the end of the stem list.
            cel.IntervalloColonne = 3 : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            ' With piles, the footing pressure columns are left out of all four header and data
            ' row types.
            If ESG1_pali_si = False Then
                ' The bullet column separates the stem part from the footing part in the header,
                ' units and data rows alike. Its cell is centred both ways.
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Fondazione", "Footing", lc), sdt2)
                ' The footing heading spans only level and pressure. When seepage is on, the extra
                ' column is covered by the separate empty shaded cell created just below.
                cel.IntervalloColonne = 2 : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                If TRF1_fld_si Then
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("") : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                End If
            End If

            '--------------------------------------------------------------------------------------------
            ' quote / pressioni / sottopressioni
            ril = New MideVan.RelTabRiga(tab)
            '--------------------------------------------------------------------------------------------

            cel = New MideVan.RelTabCella(ril)
            ' Second header row, with one label per column. Its cell count must equal the spans of
            ' the first row: 3 for the stem, then the bullet and 2 footing cells, plus 1 with
            ' seepage.
            cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril)
            cel.Inserisci(lin_txt_("Pressioni", "Pressure", lc)) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril)
            cel.Inserisci(lin_txt_("Forze", "Force", lc)) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

            ' The footing labels use the same ESG1_pali_si and TRF1_fld_si tests as the first
            ' header row, so both header rows have the same width.
            If ESG1_pali_si = False Then

                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Pressioni", "Pressure", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                If TRF1_fld_si Then
                    cel = New MideVan.RelTabCella(ril)
                    ' The seepage label heads the column that the data rows fill from
                    ' RIS_sol_fnd_SottPre, or with a literal "0".
                    cel.Inserisci(lin_txt_("Sottopressioni", "water seep. press.", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                End If

            End If

            '--------------------------------------------------------------------------------------------
            ' UdM
            ril = New MideVan.RelTabRiga(tab)
            '--------------------------------------------------------------------------------------------

            cel = New MideVan.RelTabCella(ril)
            ' The units row uses the 8-point std9 face on every cell. Each cell clears RigaSup,
            ' while the header cells above clear RigaInf, so the header and units rows read as one
            ' shaded band.
            cel.Inserisci("[cm]", std9) : cel.StileCrea()
            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril)
            ' The units follow the rounding of the data rows: levels in cm to 1 decimal, pressures
            ' in daN/cm2 to 3 decimals, forces in whole daN.
            cel.Inserisci("[daN/cm2]", std9) : cel.StileCrea()
            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril)
            cel.Inserisci("[daN]", std9) : cel.StileCrea()
            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray

            If ESG1_pali_si = False Then
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[cm]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN/cm2]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                If TRF1_fld_si Then
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN/cm2]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                End If
            End If

            '--------------------------------------------------------------------------------------------
            ' vettori Fh e Ft
            '--------------------------------------------------------------------------------------------

            o = Math.Max(ris_Z_num, RIS_num_fnd)
            ' With piles there are no footing columns, so only the stem list sets the row count.
            If ESG1_pali_si = True Then o = ris_Z_num

            ' This loop reads every entry from index 0. The check tables further down start at
            ' index 1 and stop before the last node.
            For i = 0 To o - 1

                ' One new row per index. Each branch below adds the same number of cells, so the
                ' data columns stay aligned with the header columns.
                ril = New MideVan.RelTabRiga(tab)

                '----------- elevazione
                If i <= ris_Z_num - 1 Then
                    ' Rows past the end of the stem list get three empty cells, which keeps the
                    ' footing values in their own columns.
                    cel = New MideVan.RelTabCella(ril)
                    ' Math.Round with a digit count rounds an exact midpoint to even, so a level
                    ' that is exactly halfway between two tenths goes to the even tenth.
                    cel.Inserisci(Math.Round(ris_Z(i), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    ' ris_P_H and ris_FT_H are indexed by point first and case second. Column s is
                    ' the case of the current loop pass.
                    cel.Inserisci(Math.Round(ris_P_H(i, s), 3).ToString, std)
                    ' Math.Round without digits also rounds halves to even, so a force of 12.5
                    ' prints 12 and 13.5 prints 14.
                    cel = New MideVan.RelTabCella(ril)
                    ' Pressure is shown to 3 decimals in daN/cm2, and force is rounded to whole
                    ' daN.
                    cel.Inserisci(Math.Round(ris_FT_H(i, s)).ToString, std)
                Else
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("", std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("", std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("", std)
                End If


                '----------- fondazione
                If ESG1_pali_si = False Then

                    ' The bullet cell is added to every footing part, whether or not the footing
                    ' list still has a point at this index.
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("•", std) : cel.StileCrea()
                    cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    ' Rows past the end of the footing list get empty cells for the same column
                    ' alignment.
                    If i <= RIS_num_fnd - 1 Then
                        cel = New MideVan.RelTabCella(ril)
                        ' Footing points are printed with their RIS_quo_fnd coordinate to 1
                        ' decimal. The footing check tables later filter the same list.
                        cel.Inserisci(Math.Round(RIS_quo_fnd(i), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        ' RIS_sol_fnd_Pre holds the contact pressure for each footing point and
                        ' case. It is rounded to 3 decimals, like the stem pressure.
                        cel.Inserisci(Math.Round(RIS_sol_fnd_Pre(i, s), 3).ToString, std)
                        If TRF1_fld_si Then
                            cel = New MideVan.RelTabCella(ril)
                            ' When FEM_temp_coefFilt is zero, the seepage column shows a literal
                            ' "0" instead of reading RIS_sol_fnd_SottPre.
                            If FEM_temp_coefFilt = 0 Then
                                cel.Inserisci("0", std)

                            Else
                                ' The seepage pressure is read from RIS_sol_fnd_SottPre only when
                                ' FEM_temp_coefFilt is non-zero, and it is shown to 3 decimals.
                                cel.Inserisci(Math.Round(RIS_sol_fnd_SottPre(i, s), 3).ToString, std)
                            End If
                        End If
                    Else
                        ' Past the end of the footing list, two empty cells stand in for level and
                        ' pressure, and one more is added when the seepage column exists.
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("", std)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("", std)
                        If TRF1_fld_si Then
                            cel = New MideVan.RelTabCella(ril)
                            If FEM_temp_coefFilt = 0 Then
                                cel.Inserisci("", std)
                            Else
                                cel.Inserisci("", std)
                            End If
                        End If
                    End If

                End If

            Next

            '--------------------------------------------------------------------------------------------
            ' dicitura
            ril = New MideVan.RelTabRiga(tab)
            '--------------------------------------------------------------------------------------------

            cel = New MideVan.RelTabCella(ril)
            ' The caption span uses the same two flags as the header rows. If a column is added
            ' above, this choice and the one for the next row must change with it.
            If ESG1_pali_si = False Then
                If TRF1_fld_si Then
                    ' The caption spans the whole table: 3 stem columns, plus (without piles) the
                    ' bullet column and 2 footing columns, plus 1 more with seepage. That gives 7,
                    ' 6 or 3. These counts must change together with the header rows above.
                    cel.IntervalloColonne = 7
                Else
                    cel.IntervalloColonne = 6
                End If
            Else
                cel.IntervalloColonne = 3
            End If : cel.StileCrea()
            ' Only the top edge of this empty full-width row is kept, because its bottom, right
            ' and left lines are cleared.
            cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
            ' The second full-width row gets the same span and border changes, and then receives
            ' the caption text.
            ril = New MideVan.RelTabRiga(tab)
            cel = New MideVan.RelTabCella(ril)
            If ESG1_pali_si = False Then
                If TRF1_fld_si Then
                    cel.IntervalloColonne = 7
                Else
                    cel.IntervalloColonne = 6
                End If
            Else
                cel.IntervalloColonne = 3
            End If : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False

            If ESG1_pali_si = False Then
                ' Both Inserisci calls append to the same cell, in order: first the description,
                ' then "for the Load Case" with the case label. Both use std9.
                cel.Inserisci(lin_txt_("Forze e Pressioni lungo il paramento verticale e fondazione, ", _
                                       "Force and pressure along the wall stem and footing, ", lc), std9)
                cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                              " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                              " ] - " & CAS1_desc(s) & " )", std9)
            Else
                ' With piles the caption mentions only the stem, matching a table that has no
                ' footing columns.
                cel.Inserisci(lin_txt_("Forze e Pressioni lungo il paramento verticale, ", _
                                       "Force and pressure along the wall stem, ", lc), std9)
                cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                              " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                              " ] - " & CAS1_desc(s) & " )", std9)
            End If


            ' rel_cb_22_d switches every chart in this chapter on or off. The tables are written
            ' either way.
            If rel_cb_22_d Then

                '--------------------------------------------------------------------------------------------
                ' diagramma forze/pressioni a monte del paramento verticale
                lin = New MideVan.RelEParagrafo(rl)
                ' Each chart is preceded by its own spacer paragraph.
                lin.Inserisci(" ")
                ' GetTempFileName creates an empty file with a new name, so each chart gets its
                ' own path. Img_Pressioni writes the chart to that path before it is passed to
                ' RelEImmagine.
                txt = IO.Path.GetTempFileName()
                ' Img_Pressioni receives the path, the case and two flags. Both flags are True for
                ' this stem chart. The footing chart passes False and False when seepage is on,
                ' and False and True when it is off.
                Img_Pressioni(txt, s, True, True, lc)
                ' All charts pass the same g_dp(1) values 0 and 1, so one setting controls the
                ' image placement of every chart.
                img = New MideVan.RelEImmagine(txt, MideVan.RelImmagine.RelImgFormato.Jpeg, _
                                               MideVan.RelStileImm.RelDimImmagine.Massime, _
                                               g_dp(1).ParDouble(0), g_dp(1).ParDouble(1), rl)
                ' DidInserisci attaches the caption to the image. The caption uses the same case
                ' label pattern as the table captions.
                img.DidInserisci(lin_txt_("Forze (totali) e Pressioni lungo il fusto, ", _
                                          "Overall force and pressure along the wall stem, ", lc) & _
                                    lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                                    " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                    " ] - " & CAS1_desc(s) & " )", std9)

            End If

            ' With seepage on, up to two footing charts follow in this order: contact pressure
            ' (only without piles), then seepage. With seepage off, only the contact pressure
            ' chart can follow, and only without piles.
            If TRF1_fld_si Then

                If rel_cb_22_d Then
                    ' diagramma pressioni al contatto fondazione / terreno
                    If ESG1_pali_si = False Then
                        lin = New MideVan.RelEParagrafo(rl)
                        lin.Inserisci(" ")
                        txt = IO.Path.GetTempFileName()
                        ' This call differs from the contact chart call in the no-seepage branch
                        ' only in its last flag, which is False here.
                        Img_Pressioni(txt, s, False, False, lc)
                        img = New MideVan.RelEImmagine(txt, MideVan.RelImmagine.RelImgFormato.Jpeg, _
                                                       MideVan.RelStileImm.RelDimImmagine.Massime, _
                                                       g_dp(1).ParDouble(0), g_dp(1).ParDouble(1), rl)
                        img.DidInserisci(lin_txt_("Pressioni sul terreno, ", _
                                                  "Contact pressure between the foundation and the soil, ", lc) & _
                                         lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                                         " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                         " ] - " & CAS1_desc(s) & " )", std9)
                    End If
                End If

                ' diagramm sottopressioni al contatto tra fondazione e terreno
                If rel_cb_22_d Then
                    ' The seepage chart is added whenever seepage and charts are on, including
                    ' walls on piles.
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(" ")
                    txt = IO.Path.GetTempFileName()
                    ' Img_SottoPressioni takes no flags, only the path, the case and the language.
                    Img_SottoPressioni(txt, s, lc)
                    img = New MideVan.RelEImmagine(txt, MideVan.RelImmagine.RelImgFormato.Jpeg, _
                                                   MideVan.RelStileImm.RelDimImmagine.Massime, _
                                                   g_dp(1).ParDouble(0), g_dp(1).ParDouble(1), rl)
                    img.DidInserisci(lin_txt_("Sottopressioni idrauliche, ", _
                                              "Hydraulic upward seepage pressure, ", lc) & _
                                     lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                                     " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                     " ] - " & CAS1_desc(s) & " )", std9)
                End If

            Else

                If rel_cb_22_d Then
                    ' diagrammi pressioni al contatto fondazione / terreno
                    If ESG1_pali_si = False Then
                        lin = New MideVan.RelEParagrafo(rl)
                        lin.Inserisci(" ")
                        txt = IO.Path.GetTempFileName()
                        ' The last flag is True here. That is the only difference from the contact
                        ' chart call in the seepage branch.
                        Img_Pressioni(txt, s, False, True, lc)
                        img = New MideVan.RelEImmagine(txt, MideVan.RelImmagine.RelImgFormato.Jpeg, _
                                                       MideVan.RelStileImm.RelDimImmagine.Massime, _
                                                       g_dp(1).ParDouble(0), g_dp(1).ParDouble(1), rl)
                        img.DidInserisci(lin_txt_("Pressioni sul terreno, ", _
                                                  "Contact pressure between the foundation and the soil, ", lc) & _
                                         lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                                         " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                         " ] - " & CAS1_desc(s) & " )", std9)
                    End If
                End If

            End If

            ' After the charts come a spacer and then the heading line of the wall resultants for
            ' this case.
            lin = New MideVan.RelEParagrafo(rl)
            lin.Inserisci(" ")
            lin = New MideVan.RelEParagrafo(rl)
            ' Results are per calculation module. ESG1_intmod_val is printed as N1, so 100 shows
            ' as "100.0 [cm]".
            lin.Inserisci(String.Concat(lin_txt_(" Risultante delle spinte sul muro (valori da intendersi a modulo di calcolo (", " Overall force acting on the wall (per module (", lc), String.Format("{0:N1} [cm])):", ESG1_intmod_val)))
            lin = New MideVan.RelEParagrafo(rl)
            ' All resultant forces are formatted as N0: rounded to whole daN and shown with group
            ' separators.
            lin.Inserisci(String.Format(lin_txt_(" - attacco fusto - fondazione, forza orizzontale = {0:N0} [daN]", " - stem-footing connection level, horizontal force = {0:N0} [daN]", lc), RIS_FT_att_H(s)), std)
            lin = New MideVan.RelEParagrafo(rl)
            ' The vertical force at the stem-footing connection uses the same N0 format.
            ' RIS_FT_att_V, like the other resultant arrays, is indexed by case only.
            lin.Inserisci(String.Format(lin_txt_(" - attacco fusto - fondazione, forza verticale = {0:N0} [daN]", " - stem-footing connection level, vertical force = {0:N0} [daN]", lc), RIS_FT_att_V(s)), std)
            lin = New MideVan.RelEParagrafo(rl)
            ' The total-height pair repeats the layout of the connection pair, reading
            ' RIS_FT_ppb_H and RIS_FT_ppb_V.
            lin.Inserisci(String.Format(lin_txt_(" - altezza totale, forza orizzontale = {0:N0} [daN]", " - total height, horizontal force = {0:N0} [daN]", lc), RIS_FT_ppb_H(s)), std)
            lin = New MideVan.RelEParagrafo(rl)
            lin.Inserisci(String.Format(lin_txt_(" - altezza totale, forza verticale = {0:N0} [daN]", " - total height, vertical force = {0:N0} [daN]", lc), RIS_FT_ppb_V(s)), std)

            ' The footing resultant block describes the footing on the soil, so it is written only
            ' for walls without piles.
            If ESG1_pali_si = False Then

                lin = New MideVan.RelEParagrafo(rl)
                lin.Inserisci(" ")
                lin = New MideVan.RelEParagrafo(rl)
                ' This heading uses the same module width as the wall resultant heading above.
                lin.Inserisci(String.Concat(lin_txt_(" Risultante delle pressioni sulla fondazione (valori da intendersi a modulo di calcolo (", " Overall force between the footing and ground (per module (", lc), String.Format("{0:N1} [cm])):", ESG1_intmod_val)))
                lin = New MideVan.RelEParagrafo(rl)
                ' The distance to the footing toe is rounded to whole cm.
                lin.Inserisci(String.Format(lin_txt_(" - distanza dal bordo fondazione lato valle = {0:N0} [cm]", " - distance from footing's toe = {0:N0} [cm]", lc), RIS_sol_fnd_daSupFnd_dist(s)), std)

                ' When FEM_temp_fndbloc is True, the horizontal component of the footing resultant
                ' is not printed.
                If FEM_temp_fndbloc = False Then
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(String.Format(lin_txt_(" - forza orizzontale = {0:N0} [daN]", " - horizontal force = {0:N0} [daN]", lc), RIS_sol_fnd_daSupFnd_H(s)), std)
                End If
                lin = New MideVan.RelEParagrafo(rl)
                ' The vertical component of the footing resultant is printed whatever
                ' FEM_temp_fndbloc is.
                lin.Inserisci(String.Format(lin_txt_(" - forza verticale = {0:N0} [daN]", " - vertical force = {0:N0} [daN]", lc), RIS_sol_fnd_daSupFnd_N(s)), std)
            End If

        Next

        '--------------------------------------------------------------------------------------------
salta_sollecitazioni:
        '--------------------------------------------------------------------------------------------

        tit = New MideVan.RelETitolo(lin_txt_("- Diagrammi di Sforzo Normale / Taglio / Momento", _
                                              "- Charts: Axial Force / Shear Force / Bending Moment", _
                                              lc), 3, rl)
        ' This heading is reached in two ways: after the pressure loop ends, or by the jump when
        ' rel_cb_22_1 is off. It is missing only when the instability check has left the Sub.
        lin = New MideVan.RelEParagrafo(rl)
        lin.Inserisci(" ")

        ' This loop runs for every case whatever rel_cb_22_1 says; only the pressure section above
        ' is optional.
        For s = 0 To CAS1_num - 1

            ' enc is reset for each case, so the chart and the closing note depend only on the
            ' current case.
            enc = False
            ' If the pressure section ran, each case now gets a second level-4 heading with the
            ' same text, under this section.
            tit = New MideVan.RelETitolo(lin_txt_("- Caso ", "- Case ", lc) & (s + 1).ToString & _
                                         " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                         " ] - " & CAS1_desc(s) & " )", 4, rl)
            lin = New MideVan.RelEParagrafo(rl)
            lin.Inserisci(" ")

            '--------------------------------------------------------------------------------------------
            ' presso flessione (solo muri)
            '--------------------------------------------------------------------------------------------
            If RisultatiPerCaso(TipoVerificaMuro.FustoPressoFlessione, s) Then

                ' enc is set as soon as the table is started, so the stem chart follows even if
                ' the loop below writes no rows.
                enc = True
                ' RisultatiPerCaso with a check type and a case is used as a condition here. The
                ' table exists only when that check applies to the current case.
                lin = New MideVan.RelEParagrafo(rl)
                lin.Inserisci(" ")
                ' A new table for this check. Every row below attaches to this tab until the next
                ' block opens its own table.
                tab = New MideVan.RelETabella(rl)

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                ' The title cell is shaded and spans all nine columns. Unlike the header cells
                ' below, it keeps all its borders.
                cel.Inserisci(lin_txt_("Elevazione, presso-flessione", _
                                       "Stem, bending+compression", lc), sdt2)
                ' Nine columns: level, N, V, M, bullet separator, two resistance or stress
                ' columns, factor and verdict. The caption rows below use the same span.
                cel.IntervalloColonne = 9 : cel.StileCrea()
                cel.Stile.SfoColore = Drawing.Color.LightGray

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                ' Header row. Each label cell clears RigaInf and each cell of the units row clears
                ' RigaSup, so the two rows read as one band.
                cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Normale", "Axial force", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Taglio", "Shear force", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Momento", "Bending moment", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                ' The bullet column separates the actions (level, N, V, M) from the resistance
                ' part, as in the pressure table.
                cel.Inserisci("•") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cel = New MideVan.RelTabCella(ril)
                ' For masonry walls, and walls with a masonry stem on a concrete footing, the two
                ' resistance columns hold stresses. The first holds the min and max stress and the
                ' second the design strength, in daN/cm2. For other types they hold the positive
                ' and negative resisting moments.
                If ESG1_tipo = Tipo_Muro.a_muratura Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    ' This heading cell is built from four Inserisci calls that append in order:
                    ' the label, " (", the letter and ")".
                    cel.Inserisci(lin_txt_("Tens. Min•Max", _
                                           "Min•Max stress", lc))
                    cel.Inserisci(" (")
                    ' The letter is drawn in the symbol face next to the heading text.
                    cel.Inserisci("s", MideVan.RelStileTes.RelCarTipo.Greco)
                    cel.Inserisci(")")
                Else
                    ' For other wall types a single label is enough. The unit in the next row also
                    ' changes with the wall type.
                    cel.Inserisci(lin_txt_("Mom.Res.POS", "Ben.Res.POS", lc))
                End If
                cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                If ESG1_tipo = Tipo_Muro.a_muratura Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    cel.Inserisci(lin_txt_("Tens.Res.(fd)", "Allow.Str.(fd)", lc))
                Else
                    cel.Inserisci(lin_txt_("Mom.Res.NEG", "Ben.Res.NEG", lc))
                End If
                cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                ' Each check table ends with FS and a " - " column. The " - " column holds
                ' Satisfactory or Failure in the data rows.
                cel.Inserisci(lin_txt_("FS", "SF", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(" - ") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                ' Units row: level in cm, N and V in daN, M in daN*cm.
                cel.Inserisci("[cm]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cel = New MideVan.RelTabCella(ril)
                ' The resistance units use the same wall-type test as the header: daN/cm2 when the
                ' columns hold stresses, daN*cm when they hold moments.
                If ESG1_tipo = Tipo_Muro.a_muratura Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    cel.Inserisci("[daN/cm2]", std9)
                Else
                    cel.Inserisci("[daN*cm]", std9)
                End If
                cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                If ESG1_tipo = Tipo_Muro.a_muratura Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    cel.Inserisci("[daN/cm2]", std9)
                Else
                    cel.Inserisci("[daN*cm]", std9)
                End If
                cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                ' ">1/<1" marks the factor column, where 1 or more passes and less than 1 fails.
                cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(" - ", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                '--------------------------------------------------------------------------------------------
                For i = 1 To RIS_num_elv - 2

                    ' The loop covers indices 1 to RIS_num_elv - 2, so the first and last stem
                    ' nodes get no row. For example, 10 nodes give rows for indices 1 to 8. With 2
                    ' nodes or fewer the loop does not run, and the table has only its headers and
                    ' caption.
                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    ' RIS_quo_elv is indexed by node only. The action arrays in the next cells
                    ' also take the case index s.
                    cel.Inserisci(Math.Round(RIS_quo_elv(i), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_elv_Nor(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_elv_Tag(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_elv_Mom(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    ' The data bullet calls StileCrea because it needs centring. The value cells
                    ' take only the std text style.
                    cel.Inserisci("•", std) : cel.StileCrea()
                    cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cel = New MideVan.RelTabCella(ril)

                    If ESG1_tipo = Tipo_Muro.a_muratura Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then

                        ' A minimum stress of zero or less is shown in the red ser style and a
                        ' positive one in std. The same test drives the note under the caption.
                        If RIS_sol_elv_TensAccMax(i, s) <= 0 Then

                            cel.Inserisci(Math.Round(RIS_sol_elv_TensAccMax(i, s), 2).ToString, ser)
                        Else

                            cel.Inserisci(Math.Round(RIS_sol_elv_TensAccMax(i, s), 2).ToString, std)
                        End If

                        ' Minimum and maximum share one cell, joined by " • ". The maximum comes
                        ' from RIS_sol_elv_TensClsMax, rounded to 2 decimals.
                        cel.Inserisci(" • ")
                        cel.Inserisci(Math.Round(RIS_sol_elv_TensClsMax(i, s), 2).ToString, std)

                    Else
                        ' For non-masonry walls the first resistance cell holds the positive
                        ' resisting moment, to 1 decimal.
                        cel.Inserisci(Math.Round(RIS_sol_elv_SMomResPos(i, s), 1).ToString, std)
                    End If
                    cel = New MideVan.RelTabCella(ril)
                    If ESG1_tipo = Tipo_Muro.a_muratura Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                        ' For the masonry types, the value under Tens.Res.(fd) is read from
                        ' RIS_sol_elv_SMomResPos.
                        cel.Inserisci(Math.Round(RIS_sol_elv_SMomResPos(i, s), 1).ToString, std)
                    Else
                        ' The negative resisting moment, also to 1 decimal.
                        cel.Inserisci(Math.Round(RIS_sol_elv_SMomResNeg(i, s), 1).ToString, std)
                    End If
                    cel = New MideVan.RelTabCella(ril)
                    ' Every factor cell follows the same bands. Above 100 it prints the text ">
                    ' 100" and passes. Below -100 it prints the text "< 100" and fails. Otherwise
                    ' the factor is rounded to 2 decimals, and it passes at 1 or more and fails
                    ' below 1. So 1.0 passes, 0.995 prints as "1" yet fails, and 250 prints ">
                    ' 100". The band tests must stay ahead of the >= 1 test, or large values would
                    ' print in full.
                    If RIS_sol_elv_S_Mom_fs(i, s) > 100 Then
                        ' Each branch adds both the factor cell and the verdict cell, so every
                        ' data row ends with nine cells whatever band the factor falls in.
                        cel.Inserisci("> 100", osg)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                    ElseIf RIS_sol_elv_S_Mom_fs(i, s) < (-100) Then
                        cel.Inserisci("< 100", osr)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                    ElseIf RIS_sol_elv_S_Mom_fs(i, s) >= 1 Then
                        ' Inside the ±100 band the factor is rounded to 2 decimals. The factor is
                        ' coloured with osg or osr and the verdict with sok or ser.
                        cel.Inserisci(Math.Round(RIS_sol_elv_S_Mom_fs(i, s), 2).ToString, osg)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                    Else
                        cel.Inserisci(Math.Round(RIS_sol_elv_S_Mom_fs(i, s), 2).ToString, osr)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                    End If

                Next
                '--------------------------------------------------------------------------------------------

                ril = New MideVan.RelTabRiga(tab)
                ' An empty full-width row with only its top border closes the table, and the next
                ' row carries the caption.
                cel = New MideVan.RelTabCella(ril)
                ' Closing row over all nine columns. It uses the same span as the title, so the
                ' table edge lines up.
                cel.IntervalloColonne = 9 : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                cel.IntervalloColonne = 9 : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                ' The caption text goes into the second full-width row only. The first stays
                ' empty.
                cel.Inserisci(lin_txt_("Sforzo Normale, Taglio e Momento lungo il paramento verticale, ", _
                                       "Axial force, Shear force and Bending moment along the wall stem, ", lc), std9)
                cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                              " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                              " ] - " & CAS1_desc(s) & " )", std9)

                If ESG1_tipo = Tipo_Muro.a_muratura Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                    ' The scan stops at the first node whose minimum stress is zero or less. One
                    ' such node is enough for the "partialised" note.
                    rr = False : For i = 1 To RIS_num_elv - 2
                        ' rr is reset to False before each case's scan, so a partialised node in
                        ' one case does not carry into the next.
                        If RIS_sol_elv_TensAccMax(i, s) <= 0 Then rr = True : Exit For
                    Next
                    ' ACapo starts a new line inside the caption cell, so the note sits below the
                    ' caption text.
                    cel.ACapo()
                    If rr = True Then
                        ' The partialised note uses the red ser style at normal size, while the
                        ' fully compressed note uses the small std9 face.
                        cel.Inserisci(lin_txt_("La sezione del muro è parzializzata in pressoflessione.", "Some wall cross section are put in tension.", lc), ser)
                    Else
                        cel.Inserisci(lin_txt_("La sezione del muro è ovunque interamente compressa.", "No wall cross section is never put in tension.", lc), std9)
                    End If
                End If

            End If
            '--------------------------------------------------------------------------------------------
            ' taglio (solo muri)
            '--------------------------------------------------------------------------------------------

            If RisultatiPerCaso(TipoVerificaMuro.FustoTaglio, s) Then

                ' The shear table also sets enc, so on its own it is enough to add the stem force
                ' chart.
                enc = True
                lin = New MideVan.RelEParagrafo(rl)
                lin.Inserisci(" ")
                tab = New MideVan.RelETabella(rl)

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Elevazione, taglio", "Stem, shear", lc), sdt2)
                ' Column count: 8 base columns, plus Vrcd and Vrsd with stirrups (fe_stf_si), plus
                ' Vrdi with the interface check. That gives 8, 10 or 11. The header, units, data
                ' and caption rows must all follow the same flags.
                If fe_stf_si Then
                    If fe_stf_intcls_si Then
                        cel.IntervalloColonne = 11
                    Else
                        cel.IntervalloColonne = 10
                    End If
                Else
                    cel.IntervalloColonne = 8
                End If
                ' The title span is fixed before any column exists, so it must match the columns
                ' added later under the same fe_stf_si and fe_stf_intcls_si tests.
                cel.StileCrea() : cel.Stile.SfoColore = Drawing.Color.LightGray

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Normale", "Axial force", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Taglio", "Shear force", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Momento", "Bending moment", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                ' With stirrups, two more columns follow the bullet. With the interface option a
                ' third one, Vrdi, follows them.
                If fe_stf_si = True Then
                    cel = New MideVan.RelTabCella(ril)
                    ' The same two values are labelled with Eurocode symbols when NOR_nor is EC,
                    ' and with Vrcd/Vrsd otherwise.
                    If NOR_nor = NormativaUsata.EC Then
                        cel.Inserisci("Vrd,max")
                    Else
                        cel.Inserisci("Vrcd")
                    End If
                    cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    If NOR_nor = NormativaUsata.EC Then
                        cel.Inserisci("Vrd,s")
                    Else
                        cel.Inserisci("Vrsd")
                    End If
                    cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    If fe_stf_intcls_si Then
                        cel = New MideVan.RelTabCella(ril)
                        ' Vrdi has the same label whichever standard is in use.
                        cel.Inserisci("Vrdi")
                        cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    End If
                End If
                cel = New MideVan.RelTabCella(ril)
                ' Tag.Res. shows the section shear resistance. When both options are on, it shows
                ' the smaller of that resistance and Vrdi instead.
                cel.Inserisci(lin_txt_("Tag.Res.", "She.Res.", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("FS", "SF", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(" - ") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[cm]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                If fe_stf_si = True Then
                    cel = New MideVan.RelTabCella(ril)
                    ' The extra resistance columns are all in daN, like the acting shear.
                    cel.Inserisci("[daN]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    If fe_stf_intcls_si Then
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("[daN]", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    End If
                End If
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(" - ", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                '--------------------------------------------------------------------------------------------
                For i = 1 To RIS_num_elv - 2

                    ' Same node range as the bending table: indices 1 to RIS_num_elv - 2.
                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_quo_elv(i), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_elv_Nor(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_elv_Tag(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_elv_Mom(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("•", std) : cel.StileCrea()
                    cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    If fe_stf_si = True Then
                        cel = New MideVan.RelTabCella(ril)
                        ' Vrcd and Vrsd values are read from RIS_sol_elv_STagVrcd and
                        ' RIS_sol_elv_STagVrsd and shown to 1 decimal.
                        cel.Inserisci(Math.Round(RIS_sol_elv_STagVrcd(i, s), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(Math.Round(RIS_sol_elv_STagVrsd(i, s), 1).ToString, std)
                        If fe_stf_intcls_si Then
                            cel = New MideVan.RelTabCella(ril)
                            ' The Vrdi value is also printed in its own column, before the minimum
                            ' is taken below.
                            cel.Inserisci(Math.Round(RIS_sol_elv_STagInVrdi(i, s), 1).ToString, std)
                        End If
                    End If
                    cel = New MideVan.RelTabCella(ril)
                    ' tmpint first holds the resistance shown and is then reused for the factor.
                    Dim tmpint As Double
                    ' With both the stirrup option and the interface option on, the resistance
                    ' shown is the smaller of the section resistance and the interface resistance
                    ' Vrdi. For example, 5200 and 4300 gives 4300. Otherwise only
                    ' RIS_sol_elv_STagRes is shown.
                    If fe_stf_si = True AndAlso fe_stf_intcls_si = True Then
                        tmpint = Math.Min(RIS_sol_elv_STagRes(i, s), RIS_sol_elv_STagInVrdi(i, s))
                        ' The minimum is rounded to 1 decimal for display only. The factor is
                        ' worked out separately below.
                        cel.Inserisci(Math.Round(tmpint, 1).ToString, std)
                    Else
                        cel.Inserisci(Math.Round(RIS_sol_elv_STagRes(i, s), 1).ToString, std)
                    End If

                    cel = New MideVan.RelTabCella(ril)
                    ' The factor follows the same rule as the resistance: with the interface check
                    ' on it is the smaller of the shear and interface factors. For example, 1.6
                    ' and 0.9 gives 0.9, which fails. tmpint is reused here and no longer holds
                    ' the resistance.
                    tmpint = RIS_sol_elv_S_Tag_fs(i, s)
                    If fe_stf_si = True AndAlso fe_stf_intcls_si = True Then
                        tmpint = Math.Min(tmpint, RIS_sol_elv_S_TagIn_fs(i, s))
                    End If
                    ' From here the four bands of the bending table decide the factor text and the
                    ' verdict.
                    If tmpint > 100 Then
                        cel.Inserisci("> 100", osg)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                    ElseIf tmpint < -100 Then
                        cel.Inserisci("< 100", osr)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                    ElseIf tmpint >= 1 Then
                        cel.Inserisci(Math.Round(tmpint, 2).ToString, osg)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                    Else
                        cel.Inserisci(Math.Round(tmpint, 2).ToString, osr)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                    End If

                Next
                '--------------------------------------------------------------------------------------------

                ril = New MideVan.RelTabRiga(tab)
                ' The closing and caption rows repeat the span choice of the title row: 11, 10 or
                ' 8.
                cel = New MideVan.RelTabCella(ril)
                If fe_stf_si = True Then
                    If fe_stf_intcls_si Then
                        cel.IntervalloColonne = 11
                    Else
                        cel.IntervalloColonne = 10
                    End If
                Else
                    cel.IntervalloColonne = 8
                End If : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                If fe_stf_si = True Then
                    If fe_stf_intcls_si Then
                        cel.IntervalloColonne = 11
                    Else
                        cel.IntervalloColonne = 10
                    End If
                Else
                    cel.IntervalloColonne = 8
                End If : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                ' The shear table reuses the caption text of the stem bending table.
                cel.Inserisci(lin_txt_("Sforzo Normale, Taglio e Momento lungo il paramento verticale, ", _
                                       "Axial force, Shear force and Bending moment along the wall stem, ", lc), std9)
                cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                              " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                              " ] - " & CAS1_desc(s) & " )", std9)

            End If
            '--------------------------------------------------------------------------------------------
            ' stato limite in c.a.
            '--------------------------------------------------------------------------------------------
            If ESG1_tipo = Tipo_Muro.a_ca Then

                ' rel_cb_22_2 switches the service stress tables on for stem, flanges and footing.
                ' The strength tables do not depend on it.
                If rel_cb_22_2 = True Then

                    ' The table is written if any one of the three service checks is active for
                    ' this case. Columns for inactive checks show "-".
                    If RisultatiPerCaso(TipoVerificaMuro.FustoTensioneLimAcciaio, s) = True _
                    OrElse RisultatiPerCaso(TipoVerificaMuro.FustoTensioneLimCls, s) = True _
                    OrElse RisultatiPerCaso(TipoVerificaMuro.FustoFessure, s) = True Then

                        ' tensioni - cls
                        enc = True
                        ' The service stress table is preceded by a spacer, like the strength
                        ' tables.
                        lin = New MideVan.RelEParagrafo(rl)
                        lin.Inserisci(" ")
                        tab = New MideVan.RelETabella(rl)

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        ' g_dp(0).ParBoolean(25) adds the crack width and crack factor columns to
                        ' the stem table. Title, header, units and data rows all test it.
                        If g_dp(0).ParBoolean(25) = True Then
                            ' The title mentions crack opening only when the crack columns are
                            ' present.
                            cel.Inserisci(lin_txt_("Elevazione, tensioni di esercizio cls, tensioni di esercizio acciaio, apertura fessure", _
                                                   "Stem, concrete service stress, rebar steel service stress, crack opening", lc), sdt2)
                        Else
                            cel.Inserisci(lin_txt_("Elevazione, tensioni di esercizio cls, tensioni di esercizio acciaio", _
                                                   "Stem, concrete service stress, rebar steel service stress", lc), sdt2)
                        End If
                        cel.IntervalloColonne = 8 : cel.StileCrea() : cel.Stile.SfoColore = Drawing.Color.LightGray

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        ' Header order: level, concrete stress, its factor, steel stress, its
                        ' factor, then the optional crack width and its factor, then the verdict.
                        cel.Inserisci(lin_txt_("Tensione Cls", "Conc stress", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_(" FS ", " SF ", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Tensione Acc", "Steel stress", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_(" FS ", " SF ", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        If g_dp(0).ParBoolean(25) = True Then
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_(" Fessure ", " Cracks ", lc)) : cel.StileCrea()
                            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_(" FS ", " ST ", lc)) : cel.StileCrea()
                            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        End If
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(" - ") : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("[cm]", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("[daN/cm2]", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("[daN/cm2]", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        If g_dp(0).ParBoolean(25) = True Then
                            cel = New MideVan.RelTabCella(ril)
                            ' "[mm]" matches the crack value, which the data rows multiply by 10.
                            cel.Inserisci("[mm]", std9) : cel.StileCrea()
                            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        End If
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(" - ", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                        ' Same node range as the other stem tables, indices 1 to RIS_num_elv - 2.
                        For i = 1 To RIS_num_elv - 2

                            ril = New MideVan.RelTabRiga(tab)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(Math.Round(RIS_quo_elv(i), 1).ToString, std)
                            cel = New MideVan.RelTabCella(ril)
                            ' The concrete stress comes from RIS_sol_elv_TensClsMax, the array the
                            ' masonry bending table prints after the " • ".
                            cel.Inserisci(Math.Round(RIS_sol_elv_TensClsMax(i, s), 1).ToString, std)
                            cel = New MideVan.RelTabCella(ril)
                            ' A factor is shown only if its own check is active for this case;
                            ' otherwise the cell shows "-".
                            If RisultatiPerCaso(TipoVerificaMuro.FustoTensioneLimCls, s) Then
                                ' Unlike the strength tables, this factor cell is not followed by
                                ' a verdict. A single verdict cell closes the row for all active
                                ' checks together.
                                If RIS_sol_elv_TensCls_fs(i, s) > 100 Then
                                    cel.Inserisci("> 100", osg)
                                ElseIf RIS_sol_elv_TensCls_fs(i, s) < -100 Then
                                    cel.Inserisci("< 100", osr)
                                Else
                                    If RIS_sol_elv_TensCls_fs(i, s) >= 1 Then
                                        cel.Inserisci(Math.Round(RIS_sol_elv_TensCls_fs(i, s), 2).ToString, osg)
                                    Else
                                        cel.Inserisci(Math.Round(RIS_sol_elv_TensCls_fs(i, s), 2).ToString, osr)
                                    End If
                                End If
                            Else
                                ' The dash keeps the column filled, so the verdict still lands in
                                ' the last column.
                                cel.Inserisci("-", std)
                            End If

                            cel = New MideVan.RelTabCella(ril)
                            ' The steel stress comes from RIS_sol_elv_TensAccMax, the array the
                            ' masonry bending table shows as minimum stress.
                            cel.Inserisci(Math.Round(RIS_sol_elv_TensAccMax(i, s), 1).ToString, std)
                            cel = New MideVan.RelTabCella(ril)
                            If RisultatiPerCaso(TipoVerificaMuro.FustoTensioneLimAcciaio, s) Then
                                If RIS_sol_elv_TensAcc_fs(i, s) > 100 Then
                                    cel.Inserisci("> 100", osg)
                                ElseIf RIS_sol_elv_TensAcc_fs(i, s) < -100 Then
                                    cel.Inserisci("< 100", osr)
                                Else
                                    If RIS_sol_elv_TensAcc_fs(i, s) >= 1 Then
                                        cel.Inserisci(Math.Round(RIS_sol_elv_TensAcc_fs(i, s), 2).ToString, osg)
                                    Else
                                        cel.Inserisci(Math.Round(RIS_sol_elv_TensAcc_fs(i, s), 2).ToString, osr)
                                    End If
                                End If
                            Else
                                cel.Inserisci("-", std)
                            End If

                            If g_dp(0).ParBoolean(25) = True Then
                                cel = New MideVan.RelTabCella(ril)
                                ' The crack value is multiplied by 10 to match the [mm] unit in
                                ' the header, so the stored value is read as cm. For example, a
                                ' stored 0.025 prints as 0.25. The flange and footing tables use
                                ' the same scaling.
                                cel.Inserisci(Math.Round(RIS_sol_elv_Tens_AF_val(i, s) * 10, 3).ToString, std)
                                cel = New MideVan.RelTabCella(ril)
                                If RisultatiPerCaso(TipoVerificaMuro.FustoFessure, s) Then
                                    If RIS_sol_elv_Tens_AF_fs(i, s) > 100 Then
                                        cel.Inserisci("> 100", osg)
                                    ElseIf RIS_sol_elv_Tens_AF_fs(i, s) < -100 Then
                                        cel.Inserisci("< 100", osr)
                                    Else
                                        If RIS_sol_elv_Tens_AF_fs(i, s) >= 1 Then
                                            cel.Inserisci(Math.Round(RIS_sol_elv_Tens_AF_fs(i, s), 2).ToString, osg)
                                        Else
                                            cel.Inserisci(Math.Round(RIS_sol_elv_Tens_AF_fs(i, s), 2).ToString, osr)
                                        End If
                                    End If
                                Else
                                    cel.Inserisci("-", std)
                                End If
                            End If

                            ' r is declared inside the row loop and starts as False on every row.
                            Dim r As Boolean = False
                            If g_dp(0).ParBoolean(25) = True Then
                                ' The row verdict needs the factor of every active check to be 1
                                ' or more. The factors are read from the arrays, whatever the
                                ' factor cells above showed.
                                r = (Not RisultatiPerCaso(TipoVerificaMuro.FustoTensioneLimCls, s) OrElse RIS_sol_elv_TensCls_fs(i, s) >= 1) And _
                                    (Not RisultatiPerCaso(TipoVerificaMuro.FustoTensioneLimAcciaio, s) OrElse RIS_sol_elv_TensAcc_fs(i, s) >= 1) And _
                                    (Not RisultatiPerCaso(TipoVerificaMuro.FustoFessure, s) OrElse RIS_sol_elv_Tens_AF_fs(i, s) >= 1)
                            Else
                                r = (Not RisultatiPerCaso(TipoVerificaMuro.FustoTensioneLimCls, s) OrElse RIS_sol_elv_TensCls_fs(i, s) >= 1) And _
                                    (Not RisultatiPerCaso(TipoVerificaMuro.FustoTensioneLimAcciaio, s) OrElse RIS_sol_elv_TensAcc_fs(i, s) >= 1)
                            End If
                            ' For example, with both stress checks active, a concrete factor of
                            ' 1.3 and a steel factor of 0.9 give r False and "Failure". With the
                            ' steel check inactive, the same numbers give "Satisfactory". Each
                            ' term uses OrElse, so the array value of an inactive check is never
                            ' tested.
                            If r = True Then
                                cel = New MideVan.RelTabCella(ril)
                                cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                            Else
                                cel = New MideVan.RelTabCella(ril)
                                cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                            End If

                        Next

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        ' Closing row over 8 columns, then the caption row.
                        cel.IntervalloColonne = 8 : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        cel.IntervalloColonne = 8 : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                        ' The caption names material stresses along the stem for this case.
                        cel.Inserisci(lin_txt_("Tensione nei materiali lungo il paramento verticale, ", _
                                               "Stress in the structural materials along the wall stem, ", lc), std9)
                        cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                                      " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                      " ] - " & CAS1_desc(s) & " )", std9)

                    End If

                End If

            End If
            '--------------------------------------------------------------------------------------------
            ' ali vert - flessione/taglio
            '--------------------------------------------------------------------------------------------
            If fe_armT_si Then

                '--------------------------------------------------------------------------------------------
                ' ali vert - momento (calcestruzzo armato)
                '--------------------------------------------------------------------------------------------
                If RisultatiPerCaso(TipoVerificaMuro.AliCAPPressoFlessione, s) Then

                    ' Flange tables appear only when fe_armT_si is set, and each is also gated by
                    ' its own check for this case.
                    enc = True
                    ' Spacer and new table for the flange bending check.
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(" ")
                    tab = New MideVan.RelETabella(rl)

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("Elevazione, flessione ali pannello", "Stem, panel flange bending", lc), sdt2)
                    ' Eight columns: level, two acting moments, bullet, two resisting moments,
                    ' factor and verdict.
                    cel.IntervalloColonne = 8 : cel.StileCrea() : cel.Stile.SfoColore = Drawing.Color.LightGray

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    ' The int and ext moments come in pairs: acting before the bullet, resisting
                    ' after it.
                    cel.Inserisci(lin_txt_("Mom.Ag.int", "Ben.Mom.int", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("Mom.Ag.ext", "Ben.Mom. ext", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("•") : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("Mom.Res.int", "Res.Mom.int", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("Mom.Res.ext", "Res.Mom.ext", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("FS", "SF", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(" - ") : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[cm]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("•", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(" - ", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                    For i = 1 To RIS_num_elv - 2

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(Math.Round(RIS_quo_elv(i), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        ' The acting moments come from RIS_sol_Ali_Ma_int and RIS_sol_Ali_Ma_est,
                        ' to 1 decimal.
                        cel.Inserisci(Math.Round(RIS_sol_Ali_Ma_int(i, s), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(Math.Round(RIS_sol_Ali_Ma_est(i, s), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("•", std) : cel.StileCrea()
                        cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                        cel = New MideVan.RelTabCella(ril)
                        ' The resisting moments come from RIS_sol_Ali_Mr_int and
                        ' RIS_sol_Ali_Mr_est, in the same int, ext order as the acting pair.
                        cel.Inserisci(Math.Round(RIS_sol_Ali_Mr_int(i, s), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(Math.Round(RIS_sol_Ali_Mr_est(i, s), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        ' Same factor bands as the stem bending table: "> 100" and "< 100" outside
                        ' ±100, and a pass at 1 or more.
                        If RIS_sol_Ali_Mom_FS(i, s) > 100 Then
                            cel.Inserisci("> 100", osg)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                        ElseIf RIS_sol_Ali_Mom_FS(i, s) < (-100) Then
                            cel.Inserisci("< 100", osr)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                        ElseIf RIS_sol_Ali_Mom_FS(i, s) >= 1 Then
                            cel.Inserisci(Math.Round(RIS_sol_Ali_Mom_FS(i, s), 2).ToString, osg)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                        Else
                            cel.Inserisci(Math.Round(RIS_sol_Ali_Mom_FS(i, s), 2).ToString, osr)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                        End If

                    Next

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    ' Both closing rows here span 7 columns, and no caption text is inserted in
                    ' this block.
                    cel.IntervalloColonne = 7 : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.IntervalloColonne = 7 : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False

                End If

                '--------------------------------------------------------------------------------------------
                ' ali vert - taglio (calcestruzzo armato)
                '--------------------------------------------------------------------------------------------
                If RisultatiPerCaso(TipoVerificaMuro.AliCAPTaglio, s) Then

                    ' Unlike the other stem tables, this block leaves enc unchanged. On its own it
                    ' neither adds the stem chart below nor suppresses the closing "no
                    ' verifications" note.
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(" ")
                    tab = New MideVan.RelETabella(rl)

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("Elevazione, taglio ali pannello", "Stem, panel flange shear", lc), sdt2)
                    ' Six columns: level, acting shear, bullet, shear resistance, factor and
                    ' verdict.
                    cel.IntervalloColonne = 6 : cel.StileCrea() : cel.Stile.SfoColore = Drawing.Color.LightGray

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("Tag.Agente", "She.Force", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("•") : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("Tag.Res.", "She.Res.", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("FS", "SF", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(" - ") : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[cm]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("•", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(" - ", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                    For i = 1 To RIS_num_elv - 2

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(Math.Round(RIS_quo_elv(i), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        ' The acting flange shear comes from RIS_sol_Ali_Tag_ag, to 1 decimal.
                        cel.Inserisci(Math.Round(RIS_sol_Ali_Tag_ag(i, s), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("•", std) : cel.StileCrea()
                        cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                        cel = New MideVan.RelTabCella(ril)
                        ' The flange shear resistance comes from RIS_sol_Ali_Tag_res, to 1
                        ' decimal.
                        cel.Inserisci(Math.Round(RIS_sol_Ali_Tag_res(i, s), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        ' Same four factor bands as the other strength tables.
                        If RIS_sol_Ali_Tag_FS(i, s) > 100 Then
                            cel.Inserisci("> 100", osg)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                        ElseIf RIS_sol_Ali_Tag_FS(i, s) < (-100) Then
                            cel.Inserisci("< 100", osr)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                        ElseIf RIS_sol_Ali_Tag_FS(i, s) >= 1 Then
                            cel.Inserisci(Math.Round(RIS_sol_Ali_Tag_FS(i, s), 2).ToString, osg)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                        Else
                            cel.Inserisci(Math.Round(RIS_sol_Ali_Tag_FS(i, s), 2).ToString, osr)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                        End If

                    Next

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    ' Closing and caption rows span the six columns of this table.
                    cel.IntervalloColonne = 6 : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.IntervalloColonne = 6 : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                    ' The flange shear caption reuses the stem axial, shear and moment text.
                    cel.Inserisci(lin_txt_("Sforzo Normale, Taglio e Momento lungo il paramento verticale, ", _
                                           "Axial force, Shear force and Bending moment along the wall stem, ", lc), std9)
                    cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                                  " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                  " ] - " & CAS1_desc(s) & " )", std9)

                End If

            End If

            '--------------------------------------------------------------------------------------------
            ' stato limite in c.a. - ali verticali
            '--------------------------------------------------------------------------------------------
            If fe_armT_si And rel_cb_22_2 Then

                ' The flange service table needs fe_armT_si, rel_cb_22_2 and at least one of the
                ' three flange service checks for this case.
                If RisultatiPerCaso(TipoVerificaMuro.AliCAPTensioneLimAcciaio, s) = True _
                OrElse RisultatiPerCaso(TipoVerificaMuro.AliCAPTensioneLimCls, s) = True _
                OrElse RisultatiPerCaso(TipoVerificaMuro.AliCAPFessure, s) = True Then

                    ' tensioni - cls (ali verticali)
                    enc = True
                    ' Spacer and new table for the flange service stresses.
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(" ")
                    tab = New MideVan.RelETabella(rl)

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    ' g_dp(0).ParBoolean(27) decides whether the flange table has crack columns;
                    ' the header, units and data rows test it.
                    If g_dp(0).ParBoolean(27) = True Then
                        cel.Inserisci(lin_txt_("Elevazione, tensioni di esercizio cls, tensioni di esercizio acciaio, apertura fessure - ali pannello", _
                                               "Stem, concrete service stress, rebar steel service stress, crack opening - panel flange", lc), sdt2)
                    Else
                        cel.Inserisci(lin_txt_("Elevazione, tensioni di esercizio cls, tensioni di esercizio acciaio - ali pannello", _
                                               "Stem, concrete service stress, rebar steel service stress - panel flange", lc), sdt2)
                    End If
                    ' Title shaded over 8 columns, like the stem service table.
                    cel.IntervalloColonne = 8 : cel.StileCrea() : cel.Stile.SfoColore = Drawing.Color.LightGray

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("Tensione Cls", "Conc stress", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_(" FS ", " SF ", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_("Tensione Acc", "Steel stress", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(lin_txt_(" FS ", " SF ", lc)) : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    ' The crack columns follow the steel factor when ParBoolean(27) is set.
                    If g_dp(0).ParBoolean(27) = True Then
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_(" Fessure ", " Cracks ", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_(" FS ", " SF ", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    End If
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(" - ") : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[cm]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN/cm2]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("[daN/cm2]", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    If g_dp(0).ParBoolean(27) = True Then
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("[mm]", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                    End If
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(" - ", std9) : cel.StileCrea()
                    cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                    For i = 1 To RIS_num_elv - 2

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(Math.Round(RIS_quo_elv(i), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        ' The flange stresses and factors come from the RIS_sol_Ali_* arrays, laid
                        ' out like the stem arrays.
                        cel.Inserisci(Math.Round(RIS_sol_Ali_TensClsMax(i, s), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        If RisultatiPerCaso(TipoVerificaMuro.AliCAPTensioneLimCls, s) = True Then
                            If RIS_sol_Ali_TensCls_fs(i, s) > 100 Then
                                cel.Inserisci("> 100", osg)
                            ElseIf RIS_sol_Ali_TensCls_fs(i, s) < -100 Then
                                cel.Inserisci("< 100", osr)
                            Else
                                If RIS_sol_Ali_TensCls_fs(i, s) >= 1 Then
                                    cel.Inserisci(Math.Round(RIS_sol_Ali_TensCls_fs(i, s), 2).ToString, osg)
                                Else
                                    cel.Inserisci(Math.Round(RIS_sol_Ali_TensCls_fs(i, s), 2).ToString, osr)
                                End If
                            End If
                        Else
                            ' In this table an inactive check shows " - " with spaces. The stem
                            ' and footing tables use "-".
                            cel.Inserisci(" - ", std)
                        End If
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(Math.Round(RIS_sol_Ali_TensAccMax(i, s), 1).ToString, std)
                        cel = New MideVan.RelTabCella(ril)
                        If RisultatiPerCaso(TipoVerificaMuro.AliCAPTensioneLimAcciaio, s) = True Then
                            If RIS_sol_Ali_TensAcc_fs(i, s) > 100 Then
                                cel.Inserisci("> 100", osg)
                            ElseIf RIS_sol_Ali_TensAcc_fs(i, s) < -100 Then
                                cel.Inserisci("< 100", osr)
                            Else
                                If RIS_sol_Ali_TensAcc_fs(i, s) >= 1 Then
                                    cel.Inserisci(Math.Round(RIS_sol_Ali_TensAcc_fs(i, s), 2).ToString, osg)
                                Else
                                    cel.Inserisci(Math.Round(RIS_sol_Ali_TensAcc_fs(i, s), 2).ToString, osr)
                                End If
                            End If
                        Else
                            cel.Inserisci(" - ", std)
                        End If

                        If g_dp(0).ParBoolean(27) = True Then
                            cel = New MideVan.RelTabCella(ril)
                            ' The crack value is scaled by 10 for the [mm] column, as in the stem
                            ' table: 0.03 prints as 0.3.
                            cel.Inserisci(Math.Round(RIS_sol_Ali_Tens_AF_val(i, s) * 10, 3).ToString, std)
                            cel = New MideVan.RelTabCella(ril)
                            If RisultatiPerCaso(TipoVerificaMuro.AliCAPFessure, s) = True Then
                                If RIS_sol_Ali_Tens_AF_fs(i, s) > 100 Then
                                    cel.Inserisci("> 100", osg)
                                ElseIf RIS_sol_Ali_Tens_AF_fs(i, s) < -100 Then
                                    cel.Inserisci("< 100", osr)
                                Else
                                    If RIS_sol_Ali_Tens_AF_fs(i, s) >= 1 Then
                                        cel.Inserisci(Math.Round(RIS_sol_Ali_Tens_AF_fs(i, s), 2).ToString, osg)
                                    Else
                                        cel.Inserisci(Math.Round(RIS_sol_Ali_Tens_AF_fs(i, s), 2).ToString, osr)
                                    End If
                                End If
                            Else
                                cel.Inserisci(" - ", std)
                            End If
                        End If

                        ' As in the stem table, r is reset to False for every row.
                        Dim r As Boolean = False
                        If g_dp(0).ParBoolean(27) = True Then
                            ' Same combined verdict as the stem table: the factor of every active
                            ' check must be 1 or more for "Satisfactory".
                            r = (Not RisultatiPerCaso(TipoVerificaMuro.AliCAPTensioneLimCls, s) OrElse RIS_sol_Ali_TensCls_fs(i, s) >= 1) And _
                                (Not RisultatiPerCaso(TipoVerificaMuro.AliCAPTensioneLimAcciaio, s) OrElse RIS_sol_Ali_TensAcc_fs(i, s) >= 1) And _
                                (Not RisultatiPerCaso(TipoVerificaMuro.AliCAPFessure, s) OrElse RIS_sol_Ali_Tens_AF_fs(i, s) >= 1)
                        Else
                            r = (Not RisultatiPerCaso(TipoVerificaMuro.AliCAPTensioneLimCls, s) OrElse RIS_sol_Ali_TensCls_fs(i, s) >= 1) And _
                                (Not RisultatiPerCaso(TipoVerificaMuro.AliCAPTensioneLimAcciaio, s) OrElse RIS_sol_Ali_TensAcc_fs(i, s) >= 1)
                        End If
                        If r = True Then
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                        Else
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                        End If

                    Next

                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    ' Closing and caption rows span 7 columns.
                    cel.IntervalloColonne = 7 : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.IntervalloColonne = 7 : cel.StileCrea()
                    cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                    ' The flange stress caption reuses the stem axial, shear and moment text.
                    cel.Inserisci(lin_txt_("Sforzo Normale, Taglio e Momento lungo il paramento verticale, ", _
                                           "Axial force, Shear force and Bending moment along the wall stem, ", lc), std9)
                    cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                                  " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                  " ] - " & CAS1_desc(s) & " )", std9)

                End If

            End If

            '--------------------------------------------------------------------------------------------
            ' diagrammi sollecitazioni in elevazione
            '--------------------------------------------------------------------------------------------
            If rel_cb_22_d Then

                ' enc is True only if a stem bending, stem shear, stem stress, flange bending or
                ' flange stress table was written for this case. Without one of them, no stem
                ' force chart is drawn even when charts are enabled.
                If enc = True Then

                    ' diagrammi forze/pressioni a monte del paramento verticale
                    lin = New MideVan.RelEParagrafo(rl)
                    ' Spacer before the stem force chart.
                    lin.Inserisci(" ")
                    txt = IO.Path.GetTempFileName()
                    ' Img_Sollecitazioni gets True for this stem chart. The footing chart later
                    ' passes False.
                    Img_Sollecitazioni(txt, s, True, lc)
                    img = New MideVan.RelEImmagine(txt, _
                                                   MideVan.RelImmagine.RelImgFormato.Jpeg, _
                                                   MideVan.RelStileImm.RelDimImmagine.Massime, _
                                                   g_dp(1).ParDouble(0), _
                                                   g_dp(1).ParDouble(1), rl)
                    ' The caption joins the description and the case label in one DidInserisci
                    ' call.
                    img.DidInserisci(lin_txt_("Sollecitazioni lungo il fusto, ", _
                                              "Forces along the stem, ", lc) & lin_txt_("per il Caso ", _
                                        "for the Load Case ", lc) & (s + 1).ToString & _
                                    " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                    " ] - " & CAS1_desc(s) & " )", std9)

                End If

            End If
            '--------------------------------------------------------------------------------------------
            ' arm - ancoraggio cosoleri vert (muri)
            '--------------------------------------------------------------------------------------------
            If fe_armF_anccos_si = True Then

                ' The spacer paragraph is written whenever the anchor option is on, even if
                ' neither anchor check below is active for the case.
                lin = New MideVan.RelEParagrafo(rl)
                ' Spacer before the anchor checks.
                lin.Inserisci(" ")
                ' The tension block needs the check to be active, the arm_a reinforcement, and at
                ' least one of the two mechanisms, alfa or beta. Each resistance line appears only
                ' for its own mechanism.
                If RisultatiPerCaso(TipoVerificaMuro.ArmaturaFissaggioTiro, s) = True Then
                    ' Without arm_a reinforcement the tension block is skipped, even when the
                    ' check is active.
                    If fe_armF_anccos_arm_a_si = True Then
                        If fe_armF_anccos_arm_a_alfa_si = True _
                        Or fe_armF_anccos_arm_a_beta_si = True Then

                            lin = New MideVan.RelEParagrafo(rl)
                            lin.Inserisci(lin_txt_("Verifiche armatura fissaggio, tiro", _
                                                   "Anchor reinforcements verifications: tension", lc), sdt2)

                            lin = New MideVan.RelEParagrafo(rl)
                            ' The tension per shear plane is rounded to 1 decimal and followed by
                            ' " daN". The resistance lines use the same format.
                            lin.Inserisci(lin_txt_(" - Tiro agente, per piano di taglio : ", " - Design tension, per shear plane : ", lc) & _
                                          Math.Round(RIS_AFis_tspt(s), 1).ToString & " daN")
                            If fe_armF_anccos_arm_a_alfa_si = True Then
                                lin = New MideVan.RelEParagrafo(rl)
                                ' The alfa resistance comes from RIS_AFis_arm_a_r1.
                                lin.Inserisci(lin_txt_(" - Resistenza, spinotto-rifollamento cls : ", " - Design resistance, dowel bar+concrete splitting : ", lc) & _
                                              Math.Round(RIS_AFis_arm_a_r1(s), 1).ToString & " daN")
                            End If
                            If fe_armF_anccos_arm_a_beta_si = True Then
                                lin = New MideVan.RelEParagrafo(rl)
                                ' The beta resistance comes from RIS_AFis_arm_a_r2.
                                lin.Inserisci(lin_txt_(" - Resistenza, tranciamento barre : ", " - Design resistance, rebar shear failure : ", lc) & _
                                              Math.Round(RIS_AFis_arm_a_r2(s), 1).ToString & " daN")
                            End If
                            ' One paragraph holds the verdict and the factor in a single styled
                            ' run.
                            lin = New MideVan.RelEParagrafo(rl)
                            ' The anchor factor passes at 1 or more, with no ±100 band: the
                            ' rounded value is always printed.
                            If RIS_AFis_arm_a_Fstr(s) >= 1 Then
                                lin.Inserisci(lin_txt_(" - Verificato: fs = ", " - Satisfactory: sf = ", lc) & _
                                              Math.Round(RIS_AFis_arm_a_Fstr(s), 2).ToString, osg)
                            Else
                                lin.Inserisci(lin_txt_(" - Non Verificato: fs = ", " - Failure: sf = ", lc) & _
                                              Math.Round(RIS_AFis_arm_a_Fstr(s), 2).ToString, osr)
                            End If
                            lin = New MideVan.RelEParagrafo(rl)
                            ' Closing spacer of the tension block.
                            lin.Inserisci(" ")

                        End If
                    End If
                End If
                ' The shear block does not depend on the tension block. It needs its own check and
                ' the arm_b reinforcement.
                If RisultatiPerCaso(TipoVerificaMuro.ArmaturaFissaggioTaglio, s) = True Then
                    If fe_armF_anccos_arm_b_si = True Then

                        lin = New MideVan.RelEParagrafo(rl)
                        lin.Inserisci(lin_txt_("Verifiche armatura fissaggio, taglio", _
                                               "Anchor reinforcements verifications: shear", lc), sdt2)

                        lin = New MideVan.RelEParagrafo(rl)
                        ' Acting shear from RIS_AFis_ttag, to 1 decimal in daN.
                        lin.Inserisci(lin_txt_(" - Taglio agente : ", " - Design shear force : ", lc) & _
                                      Math.Round(RIS_AFis_ttag(s), 1).ToString & " daN")

                        lin = New MideVan.RelEParagrafo(rl)
                        ' Shear strength from RIS_AFis_arm_b_rt.
                        lin.Inserisci(lin_txt_(" - Taglio resistente : ", " - Shear strength : ", lc) & _
                                      Math.Round(RIS_AFis_arm_b_rt(s), 1).ToString & " daN")

                        lin = New MideVan.RelEParagrafo(rl)
                        ' Additional bar tension from RIS_AFis_arm_b_dft.
                        lin.Inserisci(lin_txt_(" - Trazione aggiuntiva barre : ", " - Rebar's additional tensile force : ", lc) & _
                                      Math.Round(RIS_AFis_arm_b_dft(s), 1).ToString & " daN")

                        lin = New MideVan.RelEParagrafo(rl)
                        ' Bar tensile strength from RIS_AFis_arm_b_rft.
                        lin.Inserisci(lin_txt_(" - Resistenza a trazione : ", " - Rebar's tensile strength : ", lc) & _
                                      Math.Round(RIS_AFis_arm_b_rft(s), 1).ToString & " daN")

                        lin = New MideVan.RelEParagrafo(rl)
                        ' The shear anchor factor uses the same rule: 1 or more passes, and the
                        ' value is rounded to 2 decimals.
                        If RIS_AFis_arm_b_Fstr(s) >= 1 Then
                            lin.Inserisci(lin_txt_(" - Verificato: fs = ", " - Satisfactory: sf = ", lc) & _
                                          Math.Round(RIS_AFis_arm_b_Fstr(s), 2).ToString, osg)
                        Else
                            lin.Inserisci(lin_txt_(" - Non Verificato: fs = ", " - Failure: sf = ", lc) & _
                                          Math.Round(RIS_AFis_arm_b_Fstr(s), 2).ToString, osr)
                        End If
                        lin = New MideVan.RelEParagrafo(rl)
                        ' Closing spacer of the shear block.
                        lin.Inserisci(" ")

                    End If
                End If

            End If
            '----------------------------------------------------------------------------------------
            ' presso flessione (solo muri)
            '----------------------------------------------------------------------------------------
            enc_fnd = False
            ' enc_fnd is reset for each case before any footing table is built; the footing chart
            ' and the closing note read it.
            If RisultatiPerCaso(TipoVerificaMuro.FondPressoFlessione, s) = True Then

                '----------------------------------------------------------------------------------------
                enc_fnd = True
                ' Spacer and new table for the footing bending check. This table alone is enough
                ' for the footing chart.
                lin = New MideVan.RelEParagrafo(rl)
                lin.Inserisci(" ")
                tab = New MideVan.RelETabella(rl)

                'title
                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                ' The title is shaded and keeps its borders, like the stem tables.
                cel.Inserisci(lin_txt_("Fondazione, flessione", _
                                       "Footing, bending", lc), sdt2)
                ' Eight columns: level, shear, moment, bullet, two resisting moments, factor and
                ' verdict.
                cel.IntervalloColonne = 8 : cel.StileCrea()
                cel.Stile.SfoColore = Drawing.Color.LightGray

                'layer
                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                ' The footing table has no axial force column, and its first action column is
                ' shear.
                cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Taglio", "Shear", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Momento", "Bending moment", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cel = New MideVan.RelTabCella(ril)
                ' POS and NEG resisting moments, as in the stem bending table for non-masonry
                ' walls.
                cel.Inserisci(lin_txt_("Mom.Res.POS", "Ben.Res.POS", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Mom.Res.NEG", "Ben.Res.NEG", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("FS", "SF", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(" - ") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                ' Units row: cm, daN, daN*cm, then the resistance moments in daN*cm.
                cel.Inserisci("[cm]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•", std9) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(" - ", std9) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                '----------------------------------------------------------------------------------------
                For i = 1 To RIS_num_fnd - 2

                    ' se il nodo di calcolo e' all'interno del muro, allora ne salto pure, tanto l'ho gia' verificato sopra
                    If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) Then GoTo fine_ciclo_nodi

                    ' Only footing nodes whose X coordinate is at or outside the two nodes
                    ' FEM_pFsx0 and FEM_pFdx0 get here. Nodes strictly between them jump to the
                    ' label at the end of the loop body, which works as Continue For. A node lying
                    ' exactly on either boundary coordinate is still listed, because both tests
                    ' are strict.
                    ril = New MideVan.RelTabRiga(tab)
                    ' The filter compares each footing coordinate with column 0 of fem_nod at
                    ' FEM_pFsx0 and FEM_pFdx0. For example, with those at 120 and 180, a node at
                    ' 150 is skipped, while nodes at 120 and 90 get a row.
                    cel = New MideVan.RelTabCella(ril)
                    ' The footing check tables also run over indices 1 to RIS_num_fnd - 2, so the
                    ' first and last footing points are never listed.
                    cel.Inserisci(Math.Round(RIS_quo_fnd(i), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_fnd_Tag(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_fnd_Mom(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("•", std) : cel.StileCrea()
                    cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cel = New MideVan.RelTabCella(ril)
                    ' POS and NEG resistances from RIS_sol_fnd_SMomResPos and
                    ' RIS_sol_fnd_SMomResNeg, to 1 decimal.
                    cel.Inserisci(Math.Round(RIS_sol_fnd_SMomResPos(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_fnd_SMomResNeg(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    ' Same four factor bands as the stem tables. Each branch adds the factor cell
                    ' and the verdict cell.
                    If RIS_sol_fnd_S_Mom_fs(i, s) > 100 Then
                        cel.Inserisci("> 100", osg)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                    ElseIf RIS_sol_fnd_S_Mom_fs(i, s) < (-100) Then
                        cel.Inserisci("< 100", osr)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                    ElseIf RIS_sol_fnd_S_Mom_fs(i, s) >= 1 Then
                        cel.Inserisci(Math.Round(RIS_sol_fnd_S_Mom_fs(i, s), 2).ToString, osg)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                    Else
                        cel.Inserisci(Math.Round(RIS_sol_fnd_S_Mom_fs(i, s), 2).ToString, osr)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                    End If

' The label sits right before Next, so the jump moves on to the next node. No cell of the skipped
' node has been created, so no partial row appears.
fine_ciclo_nodi:

                Next
                '----------------------------------------------------------------------------------------

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                ' Closing and caption rows span the 8 columns of the footing bending table.
                cel.IntervalloColonne = 8 : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                cel.IntervalloColonne = 8 : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False

                ' The footing caption covers shear and moment along the footing for this case.
                cel.Inserisci(lin_txt_("Taglio e Momento lungo la mensola di fondazione, ", _
                                       "Shear force and Bending moment along the wall footing, ", lc), std9)
                cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                              " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                              " ] - " & CAS1_desc(s) & " )", std9)

            End If

            '----------------------------------------------------------------------------------------
            ' taglio (solo muri)
            '----------------------------------------------------------------------------------------

            If RisultatiPerCaso(TipoVerificaMuro.FondTaglio, s) = True Then

                '----------------------------------------------------------------------------------------
                enc_fnd = True
                ' Spacer and new table for the footing shear check. It also sets enc_fnd.
                lin = New MideVan.RelEParagrafo(rl)
                lin.Inserisci(" ")
                tab = New MideVan.RelETabella(rl)

                'title
                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                ' The title is shaded over seven columns.
                cel.Inserisci(lin_txt_("Fondazione, taglio", "Footing, shear", lc), sdt2)
                ' Seven columns: level, shear, moment, bullet, shear resistance, factor and
                ' verdict.
                cel.IntervalloColonne = 7 : cel.StileCrea()
                cel.Stile.SfoColore = Drawing.Color.LightGray

                'layer
                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Taglio", "Shear force", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Momento", "Bending moment", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("Tag.Res.", "She.Res.", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(lin_txt_("FS", "SF", lc)) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(" - ") : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[cm]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN*cm]", std9) : cel.StileCrea()
                cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("•", std9) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci("[daN]", std9) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                cel = New MideVan.RelTabCella(ril)
                cel.Inserisci(" - ", std9) : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                For i = 1 To RIS_num_fnd - 2

                    ' se il nodo di calcolo e' all'interno del muro, allora ne salto pure, tanto l'ho gia' verificato sopra
                    If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) Then GoTo fine2_ciclo_nodi

                    ' Same node filter as in the footing bending table. Strictly inner nodes jump
                    ' to fine2_ciclo_nodi, and only nodes on or outside the wall boundaries get a
                    ' row.
                    ril = New MideVan.RelTabRiga(tab)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_quo_fnd(i), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_fnd_Tag(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci(Math.Round(RIS_sol_fnd_Mom(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    cel.Inserisci("•", std) : cel.StileCrea()
                    cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cel = New MideVan.RelTabCella(ril)
                    ' Footing shear resistance from RIS_sol_fnd_STagRes. No interface minimum is
                    ' taken here.
                    cel.Inserisci(Math.Round(RIS_sol_fnd_STagRes(i, s), 1).ToString, std)
                    cel = New MideVan.RelTabCella(ril)
                    ' Same four bands for the footing shear factor RIS_sol_fnd_S_Tag_fs.
                    If RIS_sol_fnd_S_Tag_fs(i, s) > 100 Then
                        cel.Inserisci("> 100", osg)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                    ElseIf RIS_sol_fnd_S_Tag_fs(i, s) < (-100) Then
                        cel.Inserisci("< 100", osr)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                    ElseIf RIS_sol_fnd_S_Tag_fs(i, s) >= 1 Then
                        cel.Inserisci(Math.Round(RIS_sol_fnd_S_Tag_fs(i, s), 2).ToString, osg)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                    Else
                        cel.Inserisci(Math.Round(RIS_sol_fnd_S_Tag_fs(i, s), 2).ToString, osr)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                    End If

' The label is placed before Next so that skipped nodes move on, as in the bending table.
fine2_ciclo_nodi:

                Next

                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                ' Closing and caption rows span seven columns.
                cel.IntervalloColonne = 7 : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                ril = New MideVan.RelTabRiga(tab)
                cel = New MideVan.RelTabCella(ril)
                cel.IntervalloColonne = 7 : cel.StileCrea()
                cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                cel.Inserisci(lin_txt_("Taglio e Momento lungo la mensola di fondazione, ", _
                                       "Shear force and Bending moment along the wall footing, ", lc), std9)
                cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                              " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                              " ] - " & CAS1_desc(s) & " )", std9)

            End If

            '--------------------------------------------------------------------------------------------
            ' stato limite in c.a. (muri cantilever)
            '--------------------------------------------------------------------------------------------
            If ESG1_tipo = Tipo_Muro.a_ca Or ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then

                ' Unlike the stem stress table, the footing stress table is also written for walls
                ' with a masonry stem on a concrete footing.
                If rel_cb_22_2 = True Then

                    ' The footing stress table needs rel_cb_22_2 and at least one of the three
                    ' footing service checks for this case.
                    If RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimAcciaio, s) = True _
                    OrElse RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimCls, s) = True _
                    OrElse RisultatiPerCaso(TipoVerificaMuro.FondFessure, s) = True Then

                        ' tensioni - cls
                        enc_fnd = True
                        ' Spacer and new table. enc_fnd is already set, so the footing chart
                        ' follows.
                        lin = New MideVan.RelEParagrafo(rl)
                        lin.Inserisci(" ")
                        tab = New MideVan.RelETabella(rl)

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        ' g_dp(0).ParBoolean(26) controls the footing crack columns, separately
                        ' from the stem (25) and flange (27) settings.
                        If g_dp(0).ParBoolean(26) = True Then
                            ' The title mentions crack opening only when ParBoolean(26) adds the
                            ' crack columns.
                            cel.Inserisci(lin_txt_("Fondazione, tensioni di esercizio cls, tensioni di esercizio acciaio, apertura fessure", "Footing, concrete service stress, rebar steel service stress, crack opening", lc), sdt2)
                        Else
                            cel.Inserisci(lin_txt_("Fondazione, tensioni di esercizio cls, tensioni di esercizio acciaio", "Footing, concrete service stress, rebar steel service stress", lc), sdt2)
                        End If
                        ' Title shaded over 8 columns, like the stem service table.
                        cel.IntervalloColonne = 8 : cel.StileCrea() : cel.Stile.SfoColore = Drawing.Color.LightGray

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        ' The header has the same column order as the stem service table.
                        cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Tensione Cls", "Conc stress", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_(" FS ", " SF ", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_("Tensione Acc", "Steel stress", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(lin_txt_(" FS ", " SF ", lc)) : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        If g_dp(0).ParBoolean(26) = True Then
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_(" Fessure ", " Cracks ", lc)) : cel.StileCrea()
                            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(lin_txt_(" FS ", " ST ", lc)) : cel.StileCrea()
                            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        End If
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(" - ") : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("[cm]", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("[daN/cm2]", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci("[daN/cm2]", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        If g_dp(0).ParBoolean(26) = True Then
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci("[mm]", std9) : cel.StileCrea()
                            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(">1/<1", std9) : cel.StileCrea()
                            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
                        End If
                        cel = New MideVan.RelTabCella(ril)
                        cel.Inserisci(" - ", std9) : cel.StileCrea()
                        cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray

                        For i = 1 To RIS_num_fnd - 2

                            ' se il nodo di calcolo e' all'interno del muro, allora ne salto pure, tanto l'ho gia' verificato sopra
                            If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) Then GoTo fine3_ciclo_nodi

                            ' Same node filter as the two footing tables above, with its own label
                            ' fine3_ciclo_nodi. Each filtered loop needs a separate label because
                            ' VB labels must be unique within the Sub.
                            ril = New MideVan.RelTabRiga(tab)
                            cel = New MideVan.RelTabCella(ril)
                            cel.Inserisci(Math.Round(RIS_quo_fnd(i), 1).ToString, std)
                            cel = New MideVan.RelTabCella(ril)
                            ' Footing concrete stress from RIS_sol_fnd_TensClsMax, to 1 decimal.
                            cel.Inserisci(Math.Round(RIS_sol_fnd_TensClsMax(i, s), 1).ToString, std)
                            cel = New MideVan.RelTabCella(ril)
                            If RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimCls, s) Then
                                If RIS_sol_fnd_TensCls_fs(i, s) > 100 Then
                                    cel.Inserisci("> 100", osg)
                                ElseIf RIS_sol_fnd_TensCls_fs(i, s) < -100 Then
                                    cel.Inserisci("< 100", osr)
                                Else
                                    If RIS_sol_fnd_TensCls_fs(i, s) >= 1 Then
                                        cel.Inserisci(Math.Round(RIS_sol_fnd_TensCls_fs(i, s), 2).ToString, osg)
                                    Else
                                        cel.Inserisci(Math.Round(RIS_sol_fnd_TensCls_fs(i, s), 2).ToString, osr)
                                    End If
                                End If
                            Else
                                ' "-" marks a stress check that is not active for this case.
                                cel.Inserisci("-", std)
                            End If
                            cel = New MideVan.RelTabCella(ril)
                            ' Footing steel stress from RIS_sol_fnd_TensAccMax, to 1 decimal.
                            cel.Inserisci(Math.Round(RIS_sol_fnd_TensAccMax(i, s), 1).ToString, std)
                            cel = New MideVan.RelTabCella(ril)
                            If RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimAcciaio, s) Then
                                If RIS_sol_fnd_TensAcc_fs(i, s) > 100 Then
                                    cel.Inserisci("> 100", osg)
                                ElseIf RIS_sol_fnd_TensAcc_fs(i, s) < -100 Then
                                    cel.Inserisci("< 100", osr)
                                Else
                                    If RIS_sol_fnd_TensAcc_fs(i, s) >= 1 Then
                                        cel.Inserisci(Math.Round(RIS_sol_fnd_TensAcc_fs(i, s), 2).ToString, osg)
                                    Else
                                        cel.Inserisci(Math.Round(RIS_sol_fnd_TensAcc_fs(i, s), 2).ToString, osr)
                                    End If
                                End If
                            Else
                                cel.Inserisci("-", std)
                            End If
                            If g_dp(0).ParBoolean(26) = True Then
                                cel = New MideVan.RelTabCella(ril)
                                ' The crack value is scaled by 10 for the [mm] column, as in the
                                ' stem and flange tables.
                                cel.Inserisci(Math.Round(RIS_sol_fnd_Tens_AF_val(i, s) * 10, 3).ToString, std)
                                cel = New MideVan.RelTabCella(ril)
                                If RisultatiPerCaso(TipoVerificaMuro.FondFessure, s) = True Then
                                    If RIS_sol_fnd_Tens_AF_fs(i, s) > 100 Then
                                        cel.Inserisci("> 100", osg)
                                    ElseIf RIS_sol_fnd_Tens_AF_fs(i, s) < -100 Then
                                        cel.Inserisci("< 100", osr)
                                    Else
                                        If RIS_sol_fnd_Tens_AF_fs(i, s) >= 1 Then
                                            cel.Inserisci(Math.Round(RIS_sol_fnd_Tens_AF_fs(i, s), 2).ToString, osg)
                                        Else
                                            cel.Inserisci(Math.Round(RIS_sol_fnd_Tens_AF_fs(i, s), 2).ToString, osr)
                                        End If
                                    End If
                                Else
                                    cel.Inserisci("-", std)
                                End If
                            End If

                            ' r is reset on every row before the combined verdict is worked out.
                            Dim r As Boolean = False
                            If g_dp(0).ParBoolean(26) = True Then
                                ' Same combined verdict as for stem and flanges. With the crack
                                ' option (ParBoolean(26)), the crack factor counts too.
                                r = (Not RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimCls, s) OrElse RIS_sol_fnd_TensCls_fs(i, s) >= 1) And _
                                    (Not RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimAcciaio, s) OrElse RIS_sol_fnd_TensAcc_fs(i, s) >= 1) And _
                                    (Not RisultatiPerCaso(TipoVerificaMuro.FondFessure, s) OrElse RIS_sol_fnd_Tens_AF_fs(i, s) >= 1)
                            Else
                                r = (Not RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimCls, s) OrElse RIS_sol_fnd_TensCls_fs(i, s) >= 1) And _
                                    (Not RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimAcciaio, s) OrElse RIS_sol_fnd_TensAcc_fs(i, s) >= 1)
                            End If
                            ' r True gives "Satisfactory". Any active check below 1 gives
                            ' "Failure".
                            If r Then
                                cel = New MideVan.RelTabCella(ril)
                                cel.Inserisci(lin_txt_("Verificato", "Satisfactory", lc), sok)
                            Else
                                cel = New MideVan.RelTabCella(ril)
                                cel.Inserisci(lin_txt_("Non Verificato", "Failure", lc), ser)
                            End If

' The label closes the body of the filtered loop. Skipped nodes get no row and no verdict.
fine3_ciclo_nodi:

                        Next

                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        cel.IntervalloColonne = 8 : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                        ril = New MideVan.RelTabRiga(tab)
                        cel = New MideVan.RelTabCella(ril)
                        ' The caption row spans 8 columns and names material stresses along the
                        ' footing.
                        cel.IntervalloColonne = 8 : cel.StileCrea()
                        cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
                        cel.Inserisci(lin_txt_("Tensione nei materiali lungo la fondazione, ", _
                                               "Stress in the structural materials along the footing, ", lc), std9)
                        cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                                      " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                      " ] - " & CAS1_desc(s) & " )", std9)

                    End If

                End If

            End If
            '--------------------------------------------------------------------------------------------
            ' dente di fondazione (solo muri)
            '--------------------------------------------------------------------------------------------
            If ESG1_dent_si = True Then
                ' The key check prints only if the wall has a key and the check is active for the
                ' case.
                If RisultatiPerCaso(TipoVerificaMuro.Dente, s) = True Then

                    ' The key check is written as plain paragraphs, not as a table, under a
                    ' bracketed heading.
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(lin_txt_(" [Verifica dente]", _
                                           " [Wall key check]", lc))

                    lin = New MideVan.RelEParagrafo(rl)
                    ' Moments and factor are printed with plain ToString, without rounding, so the
                    ' full Double text appears.
                    lin.Inserisci(lin_txt_(" - Momento agente : ", " - Bending moment : ", lc) & RIS_D_Ma(s).ToString & " daN*cm")

                    lin = New MideVan.RelEParagrafo(rl)
                    ' The resisting moment is printed unrounded too, followed by " daN*cm".
                    lin.Inserisci(lin_txt_(" - Momento resistente : ", " - Bending resistance : ", lc) & RIS_D_Mr(s).ToString & " daN*cm")

                    lin = New MideVan.RelEParagrafo(rl)
                    ' The key passes at a factor of 1 or more.
                    If RIS_D_FS(s) >= 1 Then
                        ' The factor is printed unrounded, in the green osg or red osr style.
                        lin.Inserisci(lin_txt_(" - Verificato: fs = ", " - Satisfactory: sf = ", lc) & RIS_D_FS(s).ToString, osg)
                    Else
                        lin.Inserisci(lin_txt_(" - Non Verificato: fs = ", " - Failure: sf = ", lc) & RIS_D_FS(s).ToString, osr)
                    End If

                    lin = New MideVan.RelEParagrafo(rl)
                    ' Spacer after the key check.
                    lin.Inserisci(" ")

                End If
            End If

            '--------------------------------------------------------------------------------------------
            ' diagrammi sollecitazioni in fondazione
            '--------------------------------------------------------------------------------------------
            If rel_cb_22_d Then

                ' enc_fnd is True only if a footing bending, shear or stress table was written.
                ' The key check above does not set it, so a case with only the key check gets no
                ' footing chart.
                If enc_fnd = True Then

                    ' Spacer before the footing force chart.
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(" ")
                    txt = IO.Path.GetTempFileName()
                    ' The last flag is False for the footing chart. The stem chart passes True.
                    Img_Sollecitazioni(txt, s, False, lc)
                    img = New MideVan.RelEImmagine(txt, _
                                                   MideVan.RelImmagine.RelImgFormato.Jpeg, _
                                                   MideVan.RelStileImm.RelDimImmagine.Massime, _
                                                   g_dp(1).ParDouble(0), _
                                                   g_dp(1).ParDouble(1), rl)
                    ' The caption names forces along the footing for this case.
                    img.DidInserisci(lin_txt_("Sollecitazioni in fondazione, ", _
                                              "Forces along the footing, ", lc) & lin_txt_("per il Caso ", _
                                        "for the Load Case ", lc) & (s + 1).ToString & _
                                    " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                    " ] - " & CAS1_desc(s) & " )", std9)

                End If

            End If

            '--------------------------------------------------------------------------------------------
            ' aggiungo un comunicato se non è stata eseguita alcuna verifica
            '--------------------------------------------------------------------------------------------

            If enc = False AndAlso enc_fnd = False Then

                ' Written only when neither a stem table nor a footing table was set up for this
                ' case. The anchor checks and the key check do not count.
                lin = New MideVan.RelEParagrafo(rl)
                ' The note is a plain paragraph in the default style, with the text chosen by lc.
                lin.Inserisci(lin_txt_("Nessuna verifica per questo Caso di Carico.", _
                                             "There are no verifications in this Load Case.", lc))

            End If

        Next

        ' The displacement section is optional (rel_cb_24) and independent of the sections above.
        If rel_cb_24 = False Then GoTo salta_spostamenti_deformazioni

        ' Section heading at level 3, written only when rel_cb_24 is set.
        tit = New MideVan.RelETitolo(lin_txt_("- Spostamenti / Deformazioni", _
                                              "- Displacements / Deformations", _
                                              lc), 3, rl)

        lin = New MideVan.RelEParagrafo(rl)
        lin.Inserisci(" ")

        '----------------------------------------------------------------------------------------
        ' inizio ciclo "per ciascun caso (s)"
        '----------------------------------------------------------------------------------------
        For s = 0 To CAS1_num - 1

            ' Every case gets a displacement table. No check filter applies here.
            tit = New MideVan.RelETitolo(lin_txt_("- Caso ", "- Case ", lc) & (s + 1).ToString & _
                                         " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                         " ] - " & CAS1_desc(s) & " )", 4, rl)

            lin = New MideVan.RelEParagrafo(rl)
            lin.Inserisci(" ")

            ' Four columns: node, coordinate, horizontal and vertical displacement, all in cm. The
            ' caption spans all four.
            tab = New MideVan.RelETabella(rl) : ril = New MideVan.RelTabRiga(tab)
            ' The header row has four cells. The node column's unit cell below is left empty.
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci(lin_txt_("nodo", "node", lc)) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci(lin_txt_("quota", "level", lc)) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci(lin_txt_("orizzontale", "horizontal", lc)) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci(lin_txt_("verticale", "vertical", lc)) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

            ril = New MideVan.RelTabRiga(tab)
            ' The empty unit cell keeps the node column shaded like the rest of the units row.
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci("") : cel.StileCrea()
            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci("[cm]", std9) : cel.StileCrea()
            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci("[cm]", std9) : cel.StileCrea()
            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci("[cm]", std9) : cel.StileCrea()
            cel.Stile.RigaSup = False : cel.Stile.SfoColore = Drawing.Color.LightGray

            ' These locals are declared inside the case loop. d_X is set in every branch before it
            ' is printed.
            Dim d_h, d_v, d_X, d_Z As Double
            Dim t1, t2, t3 As String

            ' Nodes are numbered from 1 to fem_nnod inclusive, and RIS_def_Ori and RIS_def_Ver are
            ' read with the same index. The other node tables in this chapter are read from index
            ' 1 up to a count minus 2.
            For i = 1 To f2d.fem_nnod

                ' RIS_def_Ori and RIS_def_Ver are read by node and case. The tieback section reads
                ' RIS_def_Ori at each tieback node.
                d_h = RIS_def_Ori(i, s)
                d_v = RIS_def_Ver(i, s)
                ' t2 and t3 are cleared for each node before one of the three branches sets them.
                t1 = "" : t2 = "" : t3 = ""
                ' The key searched for in the node info text depends on lc ("concio" or "slice",
                ' "fondaz" or "footing"). A node is labelled stem or footing only if its info text
                ' holds the key in the report language. Stem nodes show their Z coordinate (column
                ' 1) and footing nodes their X coordinate (column 0).
                If EstraiStringaDaTesto(f2d.fem_InfoNod(i), lin_txt_("concio", "slice", lc), , "=") Then
                    d_X = f2d.fem_nod(i, 1)
                    t3 = " Z = "
                    t2 = lin_txt_(" (fusto)", " (stem)", lc)
                ElseIf EstraiStringaDaTesto(f2d.fem_InfoNod(i), lin_txt_("fondaz", "footing", lc), , "=") Then
                    d_X = f2d.fem_nod(i, 0)
                    t3 = " X = "
                    t2 = lin_txt_(" (fondaz)", " (footing)", lc)
                Else
                    ' A node matching neither key shows -1 for its coordinate and "***" markers,
                    ' so it still gets a row and the node numbering stays continuous.
                    d_X = -1
                    t3 = " ***"
                    t2 = " ***"
                End If

                ' One row per node, with four cells in header order.
                ril = New MideVan.RelTabRiga(tab)
                ' The node number is shown with its stem or footing tag, using the same 1-based
                ' index as the FEM node arrays.
                cel = New MideVan.RelTabCella(ril) : cel.Inserisci(i.ToString & t2, std)
                ' The coordinate is shown after its prefix. For example, a stem node at Z 245.37
                ' prints " Z = 245.4".
                cel = New MideVan.RelTabCella(ril) : cel.Inserisci(t3 & Math.Round(d_X, 1).ToString, std)
                ' Displacements are rounded to 1 decimal in cm, so 0.04 prints as 0.
                cel = New MideVan.RelTabCella(ril) : cel.Inserisci(Math.Round(d_h, 1).ToString, std)
                cel = New MideVan.RelTabCella(ril) : cel.Inserisci(Math.Round(d_v, 1).ToString, std)

            Next

            '--------------------------------------------------------------------------------------------
            ' dicitura
            '--------------------------------------------------------------------------------------------
            ril = New MideVan.RelTabRiga(tab)
            ' Closing and caption rows span all four columns.
            cel = New MideVan.RelTabCella(ril) : cel.IntervalloColonne = 4 : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
            ril = New MideVan.RelTabRiga(tab)
            cel = New MideVan.RelTabCella(ril) : cel.IntervalloColonne = 4 : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.RigaDes = False : cel.Stile.RigaSin = False
            ' The caption names displacements along stem and footing for this case.
            cel.Inserisci(lin_txt_("Spostamenti e deformazioni lungo il paramento verticale e la mensola di fondazione, ", _
                                   "Displacements and deformations along the wall stem and footing, ", lc), std9)
            cel.Inserisci(lin_txt_("per il Caso ", "for the Load Case ", lc) & (s + 1).ToString & _
                          " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                          " ] - " & CAS1_desc(s) & " )", std9)

        Next


' Reached after the displacement loop or by the jump when rel_cb_24 is off.
salta_spostamenti_deformazioni:

        ' Without tiebacks the whole tieback section, including its heading, is skipped.
        If ESG1_tirt_si = False Then GoTo exit_verifica_tira

        '--------------------------------------------------------------------------------------------
        ' verifiche tirante (= 22)
        '--------------------------------------------------------------------------------------------
        tit = New MideVan.RelETitolo(lin_txt_("- Verifica Tiranti", "- Tiebacks design", lc), 3, rl)
        ' Spacer after the tieback section heading.
        lin = New MideVan.RelEParagrafo(rl)
        lin.Inserisci(" ")

        '----------------------------------------------------------------------------------------
        ' inizio ciclo "per ciascun caso (s)"
        '----------------------------------------------------------------------------------------
        For s = 0 To CAS1_num - 1

            ' A case gets a tieback heading only if the steel or the bulb check is active for it.
            ' Otherwise nothing is written for that case.
            If RisultatiPerCaso(TipoVerificaMuro.TiranteAcciaio, s) = True _
            OrElse RisultatiPerCaso(TipoVerificaMuro.TiranteBulbo, s) = True Then

                ' The case heading is written only for cases where a tieback check applies.
                tit = New MideVan.RelETitolo(lin_txt_("- Caso ", "- Case ", lc) & (s + 1).ToString & _
                                         " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                         " ] - " & CAS1_desc(s) & " )", 4, rl)

                ' Spacer before the first tieback of the case.
                lin = New MideVan.RelEParagrafo(rl)
                lin.Inserisci(" ")

                ' Threshold for the OVERSIZED note, compared with the horizontal displacement of
                ' the tieback node, which the displacement table reports in cm. 0.25 triggers the
                ' note and 0.2 does not, because the test is strict.
                Dim ds_min As Double = 0.2

                ' Tiebacks are 0-based here and printed from 1. Every array read below uses index
                ' i, plus the case s where the array has one.
                For i = 0 To ESG1_tirt_num - 1

                    ' This paragraph takes the tieback name and then, on the same line, the
                    ' verdict with its factor.
                    lin = New MideVan.RelEParagrafo(rl)

                    ' fsc below is taken from df_fsa and df_fsb as they stand after these two
                    ' calls. df_sol and df_dst are not read in this Sub.
                    Dim r_fsa As RisultatoVerificaMuro = RisultatiPerCaso(TipoVerificaMuro.TiranteAcciaio, s, i, df_fsa, df_sol)
                    Dim r_fsb As RisultatoVerificaMuro = RisultatiPerCaso(TipoVerificaMuro.TiranteBulbo, s, i, df_fsb, df_dst)
                    ' Combined tieback factor. With both steel and bulb results it is the smaller
                    ' of the two, for example 1.80 and 1.35 gives 1.35. With one result it is that
                    ' factor, and with none it is 1. The verdict comes from r_tir, not from fsc.
                    Dim fsc As Double = 1

                    ' The branches pick fsc from the checks that returned a result. For example,
                    ' only a bulb result of 1.20 gives 1.20.
                    If r_fsb <> RisultatoVerificaMuro.Nessuno Then
                        If r_fsa <> RisultatoVerificaMuro.Nessuno Then
                            fsc = Math.Min(df_fsb, df_fsa)
                        Else
                            fsc = df_fsb
                        End If
                    Else
                        If r_fsa <> RisultatoVerificaMuro.Nessuno Then
                            fsc = df_fsa
                        Else
                            fsc = 1
                        End If
                    End If
                    ' fsc is rounded only for printing; 1.347 shows as 1.35.
                    fsc = Math.Round(fsc, 2)
                    ' CombinaTipoRisultati joins the two check results into the single result that
                    ' picks the verdict text below.
                    Dim r_tir As RisultatoVerificaMuro = CombinaTipoRisultati(r_fsa, r_fsb)

                    ' Bold tieback name with its 1-based number.
                    lin.Inserisci(lin_txt_("Tirante ", "Tieback ", lc) & (i + 1).ToString, sdt2)

                    ' If r_tir is neither Superata nor NonSuperata, only the tieback name is
                    ' printed, with no factor.
                    If r_tir = RisultatoVerificaMuro.Superata Then
                        ' fsc.ToString shows the value already rounded to 2 decimals, for example
                        ' 1.35.
                        lin.Inserisci(lin_txt_(" (Verificato: fs=", " (Acceptable: sf=", lc) & fsc.ToString & ")", osg)
                    ElseIf r_tir = RisultatoVerificaMuro.NonSuperata Then
                        ' The failure text uses ser, the red verdict style, for both the words and
                        ' the factor.
                        lin.Inserisci(lin_txt_(" (Non Verificato: fs=", " (Failure: sf=", lc) & fsc.ToString & ")", ser)
                    End If

                    ' The displacement is read at the FEM node FEM_pTir(i) of this tieback, for
                    ' the current case.
                    If RIS_def_Ori(FEM_pTir(i), s) > ds_min Then
                        ' The OVERSIZED warning gets its own paragraph in a purple style created
                        ' on the spot.
                        lin = New MideVan.RelEParagrafo(rl)
                        lin.Inserisci(lin_txt_("--> Tirante SOVRADIMENSIONATO!", "--> Tieback OVERSIZED!", lc), New MideVan.RelStileTes(Drawing.Color.Purple))
                    End If

                    ' A negative normal force is reported as compression, in addition to any
                    ' verdict above.
                    If RIS_Tir_nor(i, s) < 0 Then
                        ' The compression warning uses the same purple style in a separate
                        ' paragraph.
                        lin = New MideVan.RelEParagrafo(rl)
                        lin.Inserisci(lin_txt_("--> Tirante COMPRESSO!", "--> Tieback IN COMPRESSION!", lc), New MideVan.RelStileTes(Drawing.Color.Purple))
                    End If

                    lin = New MideVan.RelEParagrafo(rl)
                    ' The prestress is the input value ESG1_tirt_PreT, the same for every case,
                    ' rounded to whole daN.
                    lin.Inserisci(lin_txt_("- pretensione   [daN] = ", "- prestress level   [daN] = ", lc) & Math.Round(ESG1_tirt_PreT(i)).ToString)
                    lin = New MideVan.RelEParagrafo(rl)
                    ' The effective bond length comes from RIS_Tir_lef, rounded to whole cm.
                    lin.Inserisci(lin_txt_("- lung. effettiva (bulbo)   [cm] = ", "- effective length (grout bond)   [cm] = ", lc) & Math.Round(RIS_Tir_lef(i, s)).ToString)
                    ' The pullout line depends on whether the bulb check is active for the case as
                    ' a whole, not for this tieback.
                    If RisultatiPerCaso(TipoVerificaMuro.TiranteBulbo, s) Then
                        lin = New MideVan.RelEParagrafo(rl)
                        ' The bulb pullout resistance comes from RIS_Tir_tma, rounded to whole
                        ' daN.
                        lin.Inserisci(lin_txt_("- tiro limite (bulbo)  [daN] = ", "- pullout resistance (grout bond)  [daN] = ", lc) & Math.Round(RIS_Tir_tma(i, s)).ToString)
                    End If
                    lin = New MideVan.RelEParagrafo(rl)
                    ' Ds is rounded to a whole number, while qs below keeps 3 decimals.
                    lin.Inserisci(lin_txt_("- Ds  (bulbo) = ", "- Ds  (grout bond) = ", lc) & Math.Round(RIS_Tir_ds(i, s)).ToString)
                    lin = New MideVan.RelEParagrafo(rl)
                    ' qs comes from RIS_Tir_Qs and is printed in daN/cm2.
                    lin.Inserisci(lin_txt_("- qs  (bulbo) [daN/cm2] = ", "- qs  (grout bond) [daN/cm2] = ", lc) & Math.Round(RIS_Tir_Qs(i, s), 3).ToString)

                    If RisultatiPerCaso(TipoVerificaMuro.TiranteAcciaio, s) Then
                        lin = New MideVan.RelEParagrafo(rl)
                        ' The allowed steel stress depends on NOR_nor: the EC value or the NTC
                        ' value multiplies the bar area.
                        If NOR_nor = NormativaUsata.EC Then
                            ' The steel limit is the bar area times the allowed stress of the
                            ' standard in use. For example, an area of 2.8 times 13000 prints
                            ' 36400.
                            lin.Inserisci(lin_txt_("- tiro limite (acciaio)[daN] = ", "- allowable tension (steel)[daN] = ", lc) & Math.Round(ESG1_tirt_Area(i) * MAT1_EC_tirt_Tmax_usato).ToString)
                        Else
                            ' In all other cases MAT1_NTC_tirt_Tmax_usato is the multiplier.
                            lin.Inserisci(lin_txt_("- tiro limite (acciaio)[daN] = ", "- allowable tension (steel)[daN] = ", lc) & Math.Round(ESG1_tirt_Area(i) * MAT1_NTC_tirt_Tmax_usato).ToString)
                        End If
                    End If

                    ' The applied tension line is always printed, whichever checks are active.
                    lin = New MideVan.RelEParagrafo(rl)
                    ' The tieback force is the module value RIS_Tir_nor scaled by ESG1_tirt_dst_T
                    ' / ESG1_intmod_val. For example, 1500 daN with ESG1_tirt_dst_T = 250 and
                    ' ESG1_intmod_val = 100 prints 3750. ESG1_intmod_val must not be zero.
                    lin.Inserisci(lin_txt_("- tiro applicato (tirante) [daN] = ", "- applied tension (tieback) [daN] = ", lc) & Math.Round(RIS_Tir_nor(i, s) * ESG1_tirt_dst_T(i) / ESG1_intmod_val).ToString)


                    lin = New MideVan.RelEParagrafo(rl)
                    ' The safety factors follow, each on its own paragraph.
                    lin.Inserisci(lin_txt_("Coeff. di sicurezza adottati:", "Applied safety factors:", lc))
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(lin_txt_("- coeff. ", "- factor ", lc))
                    ' The letter g is drawn in the Greek face between "- factor " and " R = ".
                    lin.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
                    lin.Inserisci(lin_txt_(" R = ", " R = ", lc))
                    ' The R factor shown depends on the bulb's service life: temporary and
                    ' permanent anchors each have their own value.
                    If ESG1_bulb_dutsva(ESG1_tirt_indB(i)) = MideVan.Geo.BustDoixDurata.Provvisorio Then
                        ' String.Format puts NOR_NTC_R3_apr into the temporary text and
                        ' NOR_NTC_R3_ape into the permanent one.
                        lin.Inserisci(String.Format(lin_txt_("{0} (Provvisorio) ", "{0} (Temporary) ", lc), NOR_NTC_R3_apr))
                    Else
                        lin.Inserisci(String.Format(lin_txt_("{0} (Permanente) ", "{0} (Permanent) ", lc), NOR_NTC_R3_ape))
                    End If
                    ' a3 and a4 are declared for each tieback and filled by
                    ' coeff_correlazione_tiranti.
                    Dim a3, a4 As Double
                    ' The count passed to coeff_correlazione_tiranti is 1 for a single soil value
                    ' (type 0), and otherwise the number of pressuremeter or SPT values. a3 and a4
                    ' are printed as they stand after the call.
                    If ESG1_bulb_tsusva(ESG1_tirt_indB(i)) = MideVan.Geo.BustDoixTipoSuolo.PRESIOMETRICO Then
                        If ESG1_bulb_plTipo(ESG1_tirt_indB(i)) = 0 Then
                            ' Type 0 means a single soil value, so a count of 1 is passed.
                            coeff_correlazione_tiranti(1, a3, a4)
                        Else
                            ' Otherwise the number of pressuremeter values, ESG1_bulb_plNum, is
                            ' passed.
                            coeff_correlazione_tiranti(ESG1_bulb_plNum(ESG1_tirt_indB(i)), a3, a4)
                        End If
                    Else
                        If ESG1_bulb_sptTipo(ESG1_tirt_indB(i)) = 0 Then
                            coeff_correlazione_tiranti(1, a3, a4)
                        Else
                            coeff_correlazione_tiranti(ESG1_bulb_sptNum(ESG1_tirt_indB(i)), a3, a4)
                        End If
                    End If
                    ' Two paragraphs, one each for a3 and a4, with the letter z in the Greek face.
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(lin_txt_("- coeff. ", "- factor ", lc))
                    lin.Inserisci("z", MideVan.RelStileTes.RelCarTipo.Greco)
                    ' a3 and a4 are printed with plain ToString, without rounding.
                    lin.Inserisci("a3 = " & a3.ToString)
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(lin_txt_("- coeff. ", "- factor ", lc))
                    lin.Inserisci("z", MideVan.RelStileTes.RelCarTipo.Greco)
                    lin.Inserisci("a4 = " & a4.ToString)

                    lin = New MideVan.RelEParagrafo(rl)
                    ' Heading for the bulb input data, which comes from the entry
                    ' ESG1_tirt_indB(i) of the ESG1_bulb_* arrays.
                    lin.Inserisci(lin_txt_("Dati per Bustamante-Doix:", "Data for the Bustamante and Doix method:", lc))
                    lin = New MideVan.RelEParagrafo(rl)
                    ' The soil type value goes through the two-argument lin_txt_ with lc. So do
                    ' the grouting, anchor and duration values below.
                    lin.Inserisci(lin_txt_("- tipo di terreno = ", "- soil type = ", lc) & lin_txt_(ESG1_bulb_tsusva(ESG1_tirt_indB(i)), lc))
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(lin_txt_("- tipo di iniezione = ", "- grouting process = ", lc) & lin_txt_(ESG1_bulb_tivsva(ESG1_tirt_indB(i)), lc))
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(lin_txt_("- tipo di ancoraggio = ", "- anchor type = ", lc) & lin_txt_(ESG1_bulb_tstsva(ESG1_tirt_indB(i)), lc))
                    lin = New MideVan.RelEParagrafo(rl)
                    lin.Inserisci(lin_txt_("- durata = ", "- duration (service life) = ", lc) & lin_txt_(ESG1_bulb_dutsva(ESG1_tirt_indB(i)), lc))
                    lin = New MideVan.RelEParagrafo(rl)
                    ' The borehole diameter is printed unrounded, followed by " cm".
                    lin.Inserisci(lin_txt_("- diametro di perforazione = ", "- drilled borehole diameter = ", lc) & ESG1_bulb_dpesva(ESG1_tirt_indB(i)).ToString & " cm")
                    lin = New MideVan.RelEParagrafo(rl)
                    ' The bulb to borehole diameter ratio is printed unrounded.
                    lin.Inserisci(lin_txt_("- rapporto diam.Bulbo/diam.Perf. = ", "- (grout bond)/(borehole) ratio = ", lc) & ESG1_bulb_alfsva(ESG1_tirt_indB(i)).ToString)
                    ' The soil data printed match the branch used for the correlation factors
                    ' above: one value for type 0, and min, mean and count otherwise.
                    If ESG1_bulb_tsusva(ESG1_tirt_indB(i)) = MideVan.Geo.BustDoixTipoSuolo.PRESIOMETRICO Then
                        If ESG1_bulb_plTipo(ESG1_tirt_indB(i)) = 0 Then
                            lin = New MideVan.RelEParagrafo(rl)
                            ' For a single pressuremeter value, only ESG1_bulb_plsva is printed.
                            lin.Inserisci(lin_txt_("- resistenza del terreno (pl [daN/cm2]) = ", "- soil strength (pl [daN/cm2]) = ", lc) & ESG1_bulb_plsva(ESG1_tirt_indB(i)).ToString)

                        Else
                            lin = New MideVan.RelEParagrafo(rl)
                            ' With several pressuremeter values, the minimum, mean and count are
                            ' printed on three lines.
                            lin.Inserisci(lin_txt_("- resistenza del terreno (pl  [daN/cm2] Minimo) = ", "- soil strength (pl  [daN/cm2] Minimo) = ", lc) & ESG1_bulb_plMin(ESG1_tirt_indB(i)).ToString)
                            lin = New MideVan.RelEParagrafo(rl)
                            lin.Inserisci(lin_txt_("- resistenza del terreno (pl [daN/cm2] Medio) = ", "- soil strength (pl [daN/cm2] Medio) = ", lc) & ESG1_bulb_plMed(ESG1_tirt_indB(i)).ToString)
                            lin = New MideVan.RelEParagrafo(rl)
                            lin.Inserisci(lin_txt_("- resistenza del terreno (pl [daN/cm2]) = ", "- soil strength (pl [daN/cm2]) = ", lc) & ESG1_bulb_plNum(ESG1_tirt_indB(i)).ToString)
                        End If
                    Else
                        If ESG1_bulb_sptTipo(ESG1_tirt_indB(i)) = 0 Then
                            lin = New MideVan.RelEParagrafo(rl)
                            ' For a single SPT value, only ESG1_bulb_sptsva is printed.
                            lin.Inserisci(lin_txt_("- resistenza del terreno (Nspt) = ", "- soil strength (Nspt) = ", lc) & ESG1_bulb_sptsva(ESG1_tirt_indB(i)).ToString)
                        Else
                            lin = New MideVan.RelEParagrafo(rl)
                            ' With several SPT values, the minimum, mean and count of Nspt are
                            ' printed.
                            lin.Inserisci(lin_txt_("- resistenza del terreno (Nspt Minimo) = ", "- soil strength (Nspt Minimo) = ", lc) & ESG1_bulb_sptMin(ESG1_tirt_indB(i)).ToString)
                            lin = New MideVan.RelEParagrafo(rl)
                            lin.Inserisci(lin_txt_("- resistenza del terreno (Nspt Medio) = ", "- soil strength (Nspt Medio) = ", lc) & ESG1_bulb_sptMed(ESG1_tirt_indB(i)).ToString)
                            lin = New MideVan.RelEParagrafo(rl)
                            lin.Inserisci(lin_txt_("- resistenza del terreno (numero di Nspt) = ", "- soil strength (numero di Nspt) = ", lc) & ESG1_bulb_sptNum(ESG1_tirt_indB(i)).ToString)
                        End If
                    End If
                    lin = New MideVan.RelEParagrafo(rl)
                    ' Spacer after each tieback block.
                    lin.Inserisci(" ")

                Next

            End If

        Next

        '----------------------------------------------------------------------------------------
        ' fine ciclo "per ciascun caso (s)"
        '----------------------------------------------------------------------------------------

exit_verifica_tira:

        ' Without piles the pile section is skipped and the Sub ends.
        If ESG1_pali_si = False Then GoTo fine_capitolo

        '--------------------------------------------------------------------------------------------
        ' azioni in testa ai pali
        '--------------------------------------------------------------------------------------------
        tit = New MideVan.RelETitolo(lin_txt_("- Azioni in testa ai pali", "- Actions on pile's head", lc), 3, rl)
        ' Spacer after the pile section heading.
        lin = New MideVan.RelEParagrafo(rl)
        lin.Inserisci(" ")

        '----------------------------------------------------------------------------------------
        ' inizio ciclo "per ciascun caso (s)"
        '----------------------------------------------------------------------------------------
        For s = 0 To CAS1_num - 1

            ' A case is listed only if at least one pile check is active for it.
            If RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaCompressione, s) = False _
            AndAlso RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaTrazione, s) = False _
            AndAlso RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaLaterale, s) = False Then Continue For

            ' The case heading is written only for cases with an active pile check.
            tit = New MideVan.RelETitolo(lin_txt_("- Caso ", "- Case ", lc) & (s + 1).ToString & _
                                         " ( " & CAS1_nome(s).ToString & " [ " & CAS1_tipo(s).ToString & _
                                         " ] - " & CAS1_desc(s) & " )", 4, rl)

            ' Spacer before the pile table.
            lin = New MideVan.RelEParagrafo(rl)
            lin.Inserisci(" ")

            ' The header has four bold shaded cells: pile, N, T and M with their units.
            tab = New MideVan.RelETabella(rl) : ril = New MideVan.RelTabRiga(tab)
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci(lin_txt_("palo", "pile", lc), sdt2) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci("N [daN]", sdt2) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci("T [daN]", sdt2) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray
            cel = New MideVan.RelTabCella(ril) : cel.Inserisci("M [daN*cm]", sdt2) : cel.StileCrea()
            cel.Stile.RigaInf = False : cel.Stile.SfoColore = Drawing.Color.LightGray

            ' One row per pile, numbered from 1. All values are right-aligned and rounded to 1
            ' decimal.
            For i = 0 To ESG1_pali_num - 1
                ' One row per pile, indexed from 0 in the arrays.
                ril = New MideVan.RelTabRiga(tab)
                ' Each cell calls StileCrea before its text, so it can be right-aligned.
                cel = New MideVan.RelTabCella(ril) : cel.StileCrea() : cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHDestra
                ' The pile number is shown 1-based.
                cel.Inserisci((i + 1).ToString, std)
                cel = New MideVan.RelTabCella(ril) : cel.StileCrea() : cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHDestra
                ' Pile actions use the same scaling as the tiebacks: each per-module value is
                ' multiplied by ESG1_pali_dst_P(i) / ESG1_intmod_val. For example, N = 2000 with
                ' 300 / 100 prints 6000.0.
                cel.Inserisci(Math.Round(RIS_Pal_N(i, s) * ESG1_pali_dst_P(i) / ESG1_intmod_val, 1).ToString, std)
                cel = New MideVan.RelTabCella(ril) : cel.StileCrea() : cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHDestra
                ' The shear T uses the same scaling as N: the pile spacing divided by the module
                ' width.
                cel.Inserisci(Math.Round(RIS_Pal_T(i, s) * ESG1_pali_dst_P(i) / ESG1_intmod_val, 1).ToString, std)
                cel = New MideVan.RelTabCella(ril) : cel.StileCrea() : cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHDestra
                ' The moment M uses the same scaling and is shown to 1 decimal in daN*cm.
                cel.Inserisci(Math.Round(RIS_Pal_M(i, s) * ESG1_pali_dst_P(i) / ESG1_intmod_val, 1).ToString, std)
            Next

        Next

        '--------------------------------------------------------------------------------------------
fine_capitolo:
    End Sub


End Module
End Namespace

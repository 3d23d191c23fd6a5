Imports System.Math
Imports MideVan
Imports MideVan.FunzioniComuniRel
Imports System.Drawing


Partial Module ModuloRelazione

    ''' <summary>
    ''' Builds the footing bending and shear chapter for the X direction and then the Y direction.
    ''' Each direction has a moment table, shown only when rel_cb_17 is set, and a shear table,
    ''' shown only when rel_cb_18 is set. Every footing adds two data rows to each table, one for
    ''' the "sx" side and one for the "dx" side.
    ''' </summary>
    Sub Cap8_1(ByVal rl As RelRelazione)
        ' Loop counter reused by all four footing loops. Each For statement resets it to 0, so no
        ' value carries over from one table to the next.
        Dim i As Integer
        ' par always holds the most recently created paragraph. Each bare par.Inserisci(" ")
        ' writes into whichever paragraph that is at the time, so the order of the New
        ' RelEParagrafo calls decides where the blank lines land.
        Dim par As RelEParagrafo
        ' Up to four tables are built here: X moments, X shear, Y moments and Y shear. Each
        ' RelTabRiga is created with tab, so every row goes to the table most recently assigned to
        ' this variable.
        Dim tab As RelETabella
        ' Each cell is created on the current row, and cells are added in the same left-to-right
        ' order as the header cells of their table. Adding or dropping a cell in a data row shifts
        ' every value after it into the wrong column.
        Dim el As RelTabCella
        Dim tes As RelTesto
        ' The chapter title uses level 2, and each "Momenti" or "Taglio" sub-heading uses level 3,
        ' so the sub-headings rank below the chapter title.
        Dim tit As RelETitolo
        Dim rig As RelTabRiga
        Dim st_tes, st_tes_S, st_tes_V As RelStileTes

        ' A smaller character height used for the unit row and the closing captions.
        Dim st_num As New RelStileTes
        ' st_num is one shared instance used by every unit cell and both captions of each table.
        ' Changing CarAltezza here resizes all of them at once.
        st_num.CarAltezza = 8

        ' st_tes is the plain style. st_tes_S, in red, marks a safety factor below 1, and
        ' st_tes_V, in green, marks every other value.
        st_tes = New RelStileTes
        ' These style objects are shared by many cells rather than created per cell. Changing a
        ' property on one of them after the tables are built affects every cell that received it.
        st_tes_S = New RelStileTes
        st_tes_S.CarColore = Color.Red
        st_tes_V = New RelStileTes
        st_tes_V.CarColore = Color.Green

        '----------------sezione------------
        tit = New RelETitolo("- Verifica Flessionale e Taglio Plinti.", 2, rl)
        ' The paragraph holding a single space leaves a blank line between the chapter title and
        ' the first direction heading.
        par = New RelEParagrafo(rl)
        par.Inserisci(" ")
        'SLU---------------------------------------
        par = New RelEParagrafo(rl)
        ' This bold direction heading is printed even when both table flags are off.
        tes = New RelTesto("- Analisi lungo X : - sezioni parallele al piano Y' - Z'")
        ' StileCrea comes before Grassetto is set, the same order used for every Stile assignment
        ' in this method.
        tes.StileCrea()
        tes.Stile.Grassetto = True
        par.Inserisci(tes)

        ' This paragraph stays current until a moment or shear block replaces it. If both table
        ' flags are off, it remains empty under the X heading.
        par = New RelEParagrafo(rl)
        '-------------Message SLU----flessione--------LUNGO X
        Dim str1 As String
        ' The sixteen text buffers come in groups of four: str1–str4 for the X moment loop,
        ' str5–str8 for X shear, str9–str12 for Y moments and str13–str16 for Y shear. Each loop
        ' fills its four from the x and y factors of both sides, and the direction of the table
        ' decides which two reach the FS cells.
        Dim str2 As String
        Dim str3 As String
        Dim str4 As String
        Dim str5 As String
        Dim str6 As String
        Dim str7 As String
        Dim str8 As String
        Dim str9 As String
        Dim str10 As String
        Dim str11 As String
        Dim str12 As String
        Dim str13 As String
        Dim str14 As String
        Dim str15 As String
        Dim str16 As String

        ' When rel_cb_17 is off, the whole X moment block is skipped and par still points at the
        ' paragraph opened just above. The X shear block then writes its leading blank into that
        ' paragraph.
        If rel_cb_17 Then
            ' The blank goes into the paragraph under the direction heading, before the level-3
            ' "Momenti" sub-heading is created.
            par.Inserisci(" ")
            tit = New RelETitolo("- Momenti:", 3, rl)
            par = New RelEParagrafo(rl)
            par.Inserisci(" ")
            ' The table is created after the blank paragraph, so it follows the sub-heading and
            ' the spacer line in the report.
            tab = New RelETabella(rl)
            ' The first header row holds the column names. Its cells turn off the bottom line, and
            ' the unit row below turns off the top line, so each column heading reads as one
            ' two-line block such as "punto" over "maglia".
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            ' Every header cell follows the same pattern: text in the plain style, then StileCrea,
            ' then border flags, centred alignment and a light grey fill.
            el.Inserisci("punto", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("caso-", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            If (PL5_DM_ok And PL4_DM_SLU_ok) Or PL5_EC_ok Or PL5_NTC_ok Then
                el = New RelTabCella(rig)
                el.Inserisci("Msd", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("Mrd pos.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("Mrd neg.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray

            ElseIf PL5_DM_ok And PL4_DM_TA_ok Then
                el = New RelTabCella(rig)
                el.Inserisci("M.ag", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("M.res pos.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("M.res neg.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
            End If
            '
            el = New RelTabCella(rig)
            ' The columns from here on do not depend on the code branch, so the X and Y moment
            ' tables share the same last five header names apart from the "X sez."/"Y sez." label.
            el.Inserisci("Sezione", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray

            el = New RelTabCella(rig)
            el.Inserisci("Af sup", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("Af inf", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' FS is the safety factor column. Its data cells are the only ones that switch between
            ' the red and green styles.
            el.Inserisci("FS", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' "X sez." heads the section position column, filled from the xsez_x_*Mom fields in
            ' cm.
            el.Inserisci("X sez.", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            el.Inserisci("maglia", st_tes)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("sest.", st_tes)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' The three [daN*cm] cells sit under the three moment columns added by whichever
            ' branch ran above.
            el.Inserisci("[daN*cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[daN*cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[daN*cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' [cm] applies to the "Sezione" column, whose data shows width*height in centimetres.
            el.Inserisci("[cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm2]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm2]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' The factor of safety is a ratio, so its unit cell holds only spaces.
            el.Inserisci("  ", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' This [cm] sits under "X sez.", matching the one-decimal section positions in the
            ' data rows.
            el.Inserisci("[cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray

            ' Runs once per footing up to PL1_n_plinti. With no footings, the table holds only its
            ' headers and the closing caption.
            For i = 0 To PL1_n_plinti - 1

                ' Safety factors above 100 print as ">100". Any other value is rounded to one
                ' decimal and printed with the current culture's decimal separator, so 1.26 prints
                ' as "1.3" or "1,3". A value of exactly 100 still prints as "100".
                If PL9_ver(i).flex_mom_fs_x_sx > 100 Then
                    ' ">100" is green in the colour test below, since any value over 100 also
                    ' passes the "not below 1" test.
                    str1 = ">100"
                Else
                    ' Math.Round with a digit count rounds half to even, so Round(2.25, 1) gives
                    ' 2.2, not 2.3. A NaN factor fails the > 100 test and goes through Round, and
                    ' it also fails the < 1 test, so it is styled green. A negative factor such as
                    ' -0.5 prints as "-0.5" in red.
                    str1 = Round(PL9_ver(i).flex_mom_fs_x_sx, 1).ToString
                End If

                ' The dx factor gets the same threshold and one-decimal rounding as the sx factor
                ' above.
                If PL9_ver(i).flex_mom_fs_x_dx > 100 Then
                    str2 = ">100"
                Else
                    str2 = Round(PL9_ver(i).flex_mom_fs_x_dx, 1).ToString
                End If

                ' The Y factors are formatted here as well. The X table cells below read only str1
                ' and str2.
                If PL9_ver(i).flex_mom_fs_y_sx > 100 Then
                    str3 = ">100"
                Else
                    str3 = Round(PL9_ver(i).flex_mom_fs_y_sx, 1).ToString
                End If

                If PL9_ver(i).flex_mom_fs_y_dx > 100 Then
                    str4 = ">100"
                Else
                    str4 = Round(PL9_ver(i).flex_mom_fs_y_dx, 1).ToString
                End If

                '------------------------------

                rig = New RelTabRiga(tab)
                ' Each footing adds its sx row first and its dx row second, so with n footings the
                ' table has 2n data rows between the two header rows and the trailer rows.
                el = New RelTabCella(rig)
                ' The label is the one-based footing number, then the side, then the tos flag as
                ' "-tozzo" or "-snello". For example, the first footing with tos_x_sx True prints
                ' as "1-sx-tozzo".
                el.Inserisci((i + 1).ToString + "-sx" + If(PL9_ver(i).tos_x_sx, "-tozzo", "-snello"), st_tes)

                ' The "caso-sest." cell pairs two indices from the footing record. The shear table
                ' reads the same flex_ic/flex_is fields, so a footing side shows the same pair in
                ' both tables.
                el = New RelTabCella(rig)
                ' The two indices are stored zero-based and printed one-based. For example,
                ' indices 0 and 2 print as "1-3".
                el.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_x_sx + 1, PL9_ver(i).flex_is_x_sx + 1), st_tes)
                '
                el = New RelTabCella(rig)
                ' "{0:0}" rounds to a whole number with no group separator. For example, 152340.7
                ' prints as "152341" in daN*cm.
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momag_x_sx), st_tes)
                '
                el = New RelTabCella(rig)
                ' The resisting moments use the same "{0:0}" whole-number format as the acting
                ' moment, so all three moment columns line up without decimals.
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_x_sx_pos), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_x_sx_neg), st_tes)
                '
                el = New RelTabCella(rig)
                ' The section is shown as width*height, both rounded to whole centimetres. For
                ' example, 120 and 60.4 print as "120*60". The X tables use pm_b_x, the Y tables
                ' use pm_b_Y, and both use the shared pm_H.
                el.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_x, PL9_ver(i).pm_H), st_tes)

                '
                el = New RelTabCella(rig)
                ' Each footing has one pair of reinforcement areas per direction, so the sx row
                ' and the dx row repeat the same Af values.
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungXsup), st_tes)
                '
                el = New RelTabCella(rig)
                ' The inferior area is rounded to whole cm2, so 3.39 prints as "3" and 3.5 or more
                ' prints as "4".
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungXinf), st_tes)
                '
                el = New RelTabCella(rig)
                ' The colour test uses the raw safety factor, not the rounded text. For example,
                ' 0.96 prints as "1" because Round(0.96, 1) is 1.0, yet it is shown in red because
                ' 0.96 < 1.
                If PL9_ver(i).flex_mom_fs_x_sx < 1 Then
                    el.Inserisci(str1, st_tes_S)
                Else
                    ' The green style covers every factor of 1 or more, including exactly 1.0 and
                    ' the ">100" case.
                    el.Inserisci(str1, st_tes_V)
                End If
                '
                el = New RelTabCella(rig)
                ' The section position prints with one decimal. For example, 45.27 prints as
                ' "45.3" in cm.
                el.Inserisci(String.Format("{0:N1}", PL9_ver(i).xsez_x_sxMom), st_tes)
                '---------------------------------
                '------------------------------

                rig = New RelTabRiga(tab)
                ' The dx row repeats the sx layout cell for cell, reading the _dx variants of the
                ' label, case, moment, FS and position fields.
                el = New RelTabCella(rig)
                ' For example, footing index 1 with tos_x_dx False prints "2-dx-snello".
                el.Inserisci((i + 1).ToString + "-dx" + If(PL9_ver(i).tos_x_dx, "-tozzo", "-snello"), st_tes)

                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_x_dx + 1, PL9_ver(i).flex_is_x_dx + 1), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momag_x_dx), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_x_dx_pos), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_x_dx_neg), st_tes)
                '
                el = New RelTabCella(rig)
                ' The section and both reinforcement areas are the same for the sx and dx rows of
                ' a footing, because they come from fields with no side suffix.
                el.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_x, PL9_ver(i).pm_H), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungXsup), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungXinf), st_tes)
                '
                el = New RelTabCella(rig)
                ' The dx colour test reads flex_mom_fs_x_dx, the same field that produced str2, so
                ' text and colour refer to the same factor.
                If PL9_ver(i).flex_mom_fs_x_dx < 1 Then
                    el.Inserisci(str2, st_tes_S)
                Else
                    el.Inserisci(str2, st_tes_V)
                End If
                '
                el = New RelTabCella(rig)
                ' The dx position comes from xsez_x_dxMom, a separate field from the sx position,
                ' so the two rows can show different section positions.
                el.Inserisci(String.Format("{0:N1}", PL9_ver(i).xsez_x_dxMom), st_tes)

                '---------------------------------
            Next

            ' This first trailer row has no content and has its side and bottom lines turned off,
            ' so it separates the data from the caption row below.
            rig = New RelTabRiga(tab)
            ' The trailer cell is the only cell in its row and is widened by IntervalloColonne
            ' instead of adding one cell per column.
            el = New RelTabCella(rig)
            ' 10 is the number of columns in the moment table: punto, caso, three moments,
            ' Sezione, Af sup, Af inf, FS and X sez. The spacer row and the caption row span all
            ' of them, so change this count whenever a column is added or removed.
            el.IntervalloColonne = 10
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.RigaDes = False
            el.Stile.RigaSin = False

            ' The caption row is built the same way as the spacer row and then receives the
            ' caption text.
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            el.IntervalloColonne = 10
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.RigaDes = False
            el.Stile.RigaSin = False
            ' The caption starts with a space and uses the small st_num style, as do the captions
            ' of the other three tables.
            el.Inserisci(" verifica flessionale lungo X", st_num)
            ' A fresh paragraph follows the moment table. The shear block then writes its blank
            ' line into this paragraph, not into the table.
            par = New RelEParagrafo(rl)
            ' This paragraph is where par points when the shear block starts, so the shear block's
            ' blank line lands after the moment table.
            par.Inserisci(" ")
        End If

        '-------------Message SLU----Taglio--------LUNGO X

        If rel_cb_18 Then
            ' This blank goes into whichever paragraph par refers to last. That is either the
            ' paragraph opened after the moment table or the one created after the direction
            ' heading.
            par.Inserisci(" ")
            ' The shear block uses the same level-3 sub-heading pattern as the moment block,
            ' followed by a one-space paragraph and a new table.
            tit = New RelETitolo("- Taglio:", 3, rl)
            par = New RelEParagrafo(rl)
            par.Inserisci(" ")
            ' A fresh table is created for shear, so its rows never mix with the moment table even
            ' when both flags are on.
            tab = New RelETabella(rl)
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            el.Inserisci("punto", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("caso-", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            If (PL5_DM_ok And PL4_DM_SLU_ok) Or PL5_EC_ok Then
                ' The shear header has three branches. DM with SLU, or EC, gives two columns, vsd
                ' and vrd1. DM with TA gives Tau and Tau c0. NTC is tested last and gives four
                ' columns, so it is used only when neither of the first two conditions holds.
                el = New RelTabCella(rig)
                el.Inserisci("vsd", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                el.Stile.SfoColore = Color.LightGray

                el = New RelTabCella(rig)
                el.Inserisci("vrd1", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray

            ElseIf PL5_DM_ok And PL4_DM_TA_ok Then
                ' Reached for DM with TA when the DM-with-SLU and EC test fails, the shear columns
                ' are labelled as stresses instead of forces.
                el = New RelTabCella(rig)
                el.Inserisci("Tau", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray

                el = New RelTabCella(rig)
                el.Inserisci("Tau c0", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
            ElseIf PL5_NTC_ok Then
                ' The NTC layout adds two more columns than the other branches, which is why its
                ' data rows write four shear cells.
                el = New RelTabCella(rig)
                el.Inserisci("Vsd", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray

                el = New RelTabCella(rig)
                el.Inserisci("Vrd", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                ' The "non rid." columns receive the unreduced acting and resisting shear in the
                ' domain case, or "-" otherwise.
                el.Inserisci("Vsd non rid.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("Vrd non rid.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
            End If
            '
            el = New RelTabCella(rig)
            ' The last five shear headers do not depend on the code branch, as in the moment
            ' table.
            el.Inserisci("Sezione", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray

            el = New RelTabCella(rig)
            el.Inserisci("Af sup", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("Af inf", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("FS", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("X sez.", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            rig = New RelTabRiga(tab)
            ' The unit row of the shear table uses the same merged two-row heading as the moment
            ' table, with RigaSup off.
            el = New RelTabCella(rig)
            el.Inserisci("maglia", st_tes)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("sest.", st_tes)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' Two [daN] cells are added whatever the branch, under the first two shear columns.
            ' The NTC test below adds the other two.
            el.Inserisci("[daN]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[daN]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            ' The two extra [daN] unit cells line up under the "non rid." columns that the NTC
            ' header adds. This condition must stay in step with the NTC branch of the header
            ' above.
            If PL5_NTC_ok Then
                el = New RelTabCella(rig)
                el.Inserisci("[daN]", st_num)
                el.StileCrea()
                el.Stile.RigaSup = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("[daN]", st_num)
                el.StileCrea()
                el.Stile.RigaSup = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
            End If
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm2]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm2]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' The FS column again gets a unit cell holding only spaces.
            el.Inserisci("  ", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray

            ' ss1 holds the sx label of the current footing and is rebuilt on each pass.
            Dim ss1 As String


            For i = 0 To PL1_n_plinti - 1

                ' The shear factors use the same ">100" cap and one-decimal rounding as the moment
                ' factors. For example, 0.84 prints as "0.8" and is shown in red.
                If PL9_ver(i).flex_tag_fs_x_sx > 100 Then
                    str5 = ">100"
                Else
                    str5 = Round(PL9_ver(i).flex_tag_fs_x_sx, 1).ToString
                End If

                If PL9_ver(i).flex_tag_fs_x_dx > 100 Then
                    str6 = ">100"
                Else
                    str6 = Round(PL9_ver(i).flex_tag_fs_x_dx, 1).ToString
                End If

                If PL9_ver(i).flex_tag_fs_y_sx > 100 Then
                    str7 = ">100"
                Else
                    str7 = Round(PL9_ver(i).flex_tag_fs_y_sx, 1).ToString
                End If

                If PL9_ver(i).flex_tag_fs_y_dx > 100 Then
                    str8 = ">100"
                Else
                    str8 = Round(PL9_ver(i).flex_tag_fs_y_dx, 1).ToString
                End If


                '-----------lato sinistro--x-------
                rig = New RelTabRiga(tab)
                ' This is the sx row of the current footing. The dx row follows, so shear rows
                ' come in the same sx/dx order as the moment rows.
                el = New RelTabCella(rig)

                ' Shear row labels carry only the number and the side. The tozzo/snello suffix
                ' appears only in the moment table.
                ss1 = (i + 1).ToString + "-sx"
                ' For example, footing index 2 prints "3-sx".
                el.Inserisci(ss1, st_tes)

                el = New RelTabCella(rig)
                ' The case pair printed here uses the same flex_ic_x_sx and flex_is_x_sx fields as
                ' the moment table row for this footing side.
                el.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_x_sx + 1, PL9_ver(i).flex_is_x_sx + 1), st_tes)
                '
                If (PL5_NTC_ok) Then
                    ' For NTC, when the reduced acting shear is non-zero in either sign and the
                    ' unreduced resistance is positive, the four columns show reduced Vsd, Vrd,
                    ' unreduced Vsd and unreduced Vrd, in header order. Otherwise the two
                    ' unreduced columns show "-", so the row keeps four cells.
                    If Abs(PL9_ver(i).tagag_rid_x_sx) > 0 AndAlso _
                            PL9_ver(i).tagres_nrid_x_sx > 0 Then
                        'domain
                        el = New RelTabCella(rig)
                        ' N0 rounds to a whole number and adds the culture's group separator. For
                        ' example, 12345.6 prints as "12,346" or "12.346", while the moment cells'
                        ' "{0:0}" prints without separators.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_rid_x_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        ' The Vrd column shows tagres_x_sx in both NTC branches. The choice of
                        ' branch changes the Vsd column and the two unreduced columns.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_x_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        ' The unreduced acting shear goes under "Vsd non rid.", next to the
                        ' reduced value in the first shear column.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_x_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        ' For example, tagag_rid_x_sx = -850 and tagres_nrid_x_sx = 4200 pass both
                        ' tests (Abs gives 850 > 0), so this row shows all four values.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_nrid_x_sx), st_tes)
                    Else
                        'non domain
                        el = New RelTabCella(rig)
                        ' This branch runs when the reduced shear is exactly 0 or the unreduced
                        ' resistance is 0 or negative. For example, tagres_nrid_x_sx = 0 sends the
                        ' row here even when tagag_rid_x_sx is non-zero, and the Vsd column then
                        ' shows the unreduced tagag_x_sx.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_x_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_x_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        ' String.Format with no placeholders returns "-" unchanged. The dashes
                        ' fill the two unreduced columns.
                        el.Inserisci(String.Format("-"), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("-"), st_tes)
                    End If
                Else
                    el = New RelTabCella(rig)
                    ' Outside NTC, the acting and resisting shear values print with two decimals,
                    ' and only two cells are added. This matches the two-column header.
                    el.Inserisci(String.Format("{0:N2}", PL9_ver(i).tagag_x_sx), st_tes)
                    '
                    el = New RelTabCella(rig)
                    ' N2 keeps two decimals and adds the group separator. For example, 1234.5
                    ' prints as "1,234.50" or "1.234,50" depending on the culture.
                    el.Inserisci(String.Format("{0:N2}", PL9_ver(i).tagres_x_sx), st_tes)
                End If

                el = New RelTabCella(rig)
                ' The shear rows repeat the section and reinforcement cells of the moment rows for
                ' the same footing, using pm_b_x and the X reinforcement areas.
                el.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_x, PL9_ver(i).pm_H), st_tes)

                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungXsup), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungXinf), st_tes)
                '
                el = New RelTabCella(rig)
                ' As in the moment table, the colour comes from the unrounded shear safety factor,
                ' while str5 holds the rounded text.
                If PL9_ver(i).flex_tag_fs_x_sx < 1 Then
                    el.Inserisci(str5, st_tes_S)
                Else
                    el.Inserisci(str5, st_tes_V)
                End If
                '
                el = New RelTabCella(rig)
                ' The shear position comes from xsez_x_sxTag, not from the moment field
                ' xsez_x_sxMom, so moment and shear rows can show different positions for the same
                ' side.
                el.Inserisci(String.Format("{0:N1}", PL9_ver(i).xsez_x_sxTag), st_tes)

                '------------------

                rig = New RelTabRiga(tab)
                el = New RelTabCella(rig)
                ' The dx label has no tozzo/snello suffix, matching the sx label above.
                el.Inserisci((i + 1).ToString + "-dx", st_tes)

                el = New RelTabCella(rig)
                ' The dx case pair reads flex_ic_x_dx and flex_is_x_dx, the same fields as the dx
                ' moment row.
                el.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_x_dx + 1, PL9_ver(i).flex_is_x_dx + 1), st_tes)
                '
                If (PL5_NTC_ok) Then
                    ' The test is evaluated separately for each side, so a footing can show four
                    ' values on its sx row and dashes on its dx row.
                    If Abs(PL9_ver(i).tagag_rid_x_dx) > 0 AndAlso _
                            PL9_ver(i).tagres_nrid_x_dx > 0 Then
                        'domain
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_rid_x_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_x_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        ' In the domain case the unreduced dx acting shear moves into the third
                        ' shear column, and its reduced value fills the first.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_x_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_nrid_x_dx), st_tes)
                    Else
                        'non domain
                        '
                        el = New RelTabCella(rig)
                        ' With no domain match, the dx row shows the unreduced acting and
                        ' resisting shear in the first two columns.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_x_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_x_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("-"), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("-"), st_tes)
                    End If
                    '
                Else
                    el = New RelTabCella(rig)
                    ' The non-NTC dx values use the same two-decimal N2 format as the sx row.
                    el.Inserisci(String.Format("{0:N2}", PL9_ver(i).tagag_x_dx), st_tes)
                    '
                    el = New RelTabCella(rig)
                    el.Inserisci(String.Format("{0:N2}", PL9_ver(i).tagres_x_dx), st_tes)
                End If
                '
                el = New RelTabCella(rig)
                ' Both shear rows of a footing repeat the same section text, for example "120*60"
                ' for pm_b_x 120 and pm_H 60.4.
                el.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_x, PL9_ver(i).pm_H), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungXsup), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungXinf), st_tes)
                '
                el = New RelTabCella(rig)
                ' The dx shear colour reads flex_tag_fs_x_dx, the field behind str6, so the red or
                ' green matches the printed factor.
                If PL9_ver(i).flex_tag_fs_x_dx < 1 Then
                    el.Inserisci(str6, st_tes_S)
                Else
                    el.Inserisci(str6, st_tes_V)
                End If
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:N1}", PL9_ver(i).xsez_x_dxTag), st_tes)

                '------------------------------
            Next

            ' The spacer and caption rows of the shear table close it the same way as the moment
            ' table, widened through IntervalloColonne.
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            ' 11 is the column count of the NTC shear layout, which has four shear columns. The
            ' spacer row and the caption row span it.
            el.IntervalloColonne = 11
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.RigaDes = False
            el.Stile.RigaSin = False

            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            el.IntervalloColonne = 11
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.RigaDes = False
            el.Stile.RigaSin = False
            ' The shear caption uses the same small style as the moment caption.
            el.Inserisci(" verifica a taglio lungo X", st_num)

        End If


        ' The Y heading is always printed, whatever the X tables showed.
        par = New RelEParagrafo(rl)
        ' The Y heading names sections parallel to the X'–Z' plane, the counterpart of the Y'–Z'
        ' heading used for the X analysis.
        tes = New RelTesto("- Analisi lungo Y : - sezioni parallele al piano X' - Z'")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        par.Inserisci(tes)

        ' This paragraph takes the Y blocks' first blank line. If rel_cb_17 is off, the Y shear
        ' block writes into it directly.
        par = New RelEParagrafo(rl)
        '-------------Message SLU----flessione--------LUNGO y

        If rel_cb_17 Then
            ' As in the X block, the blank goes into the paragraph under the direction heading,
            ' before the "Momenti" sub-heading.
            par.Inserisci(" ")

            tit = New RelETitolo("- Momenti:", 3, rl)
            par = New RelEParagrafo(rl)
            par.Inserisci(" ")
            ' A new table for the Y moments, so none of its rows join the last X table.
            tab = New RelETabella(rl)
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            el.Inserisci("punto", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("caso-", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            If (PL5_DM_ok And PL4_DM_SLU_ok) Or PL5_EC_ok Or PL5_NTC_ok Then
                el = New RelTabCella(rig)
                el.Inserisci("Msd", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("Mrd pos.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("Mrd neg.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray

            ElseIf PL5_DM_ok And PL4_DM_TA_ok Then
                el = New RelTabCella(rig)
                el.Inserisci("M.ag", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("M.res pos.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("M.res neg.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
            End If
            '
            el = New RelTabCella(rig)
            el.Inserisci("Sezione", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray

            el = New RelTabCella(rig)
            el.Inserisci("Af sup", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("Af inf", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("FS", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' The last header switches to "Y sez.", heading the xsez_y_*Mom positions.
            el.Inserisci("Y sez.", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            el.Inserisci("maglia", st_tes)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("sest.", st_tes)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[daN*cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' Apart from a leading space in some unit texts, the Y unit row matches the X one cell
            ' for cell.
            el.Inserisci(" [daN*cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci(" [daN*cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci(" [cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci(" [cm2]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm2]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            ' The unit cell under FS holds only spaces, as in the X table.
            el.Inserisci("  ", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray

            ' Same layout as the X moment table. The Y rows take their safety factor, colour and
            ' section position only from the _y_ fields.
            For i = 0 To PL1_n_plinti - 1

                ' The X factors are formatted again into str9 and str10. The Y rows print str11
                ' and str12.
                If PL9_ver(i).flex_mom_fs_x_sx > 100 Then
                    str9 = ">100"
                Else
                    str9 = Round(PL9_ver(i).flex_mom_fs_x_sx, 1).ToString
                End If

                If PL9_ver(i).flex_mom_fs_x_dx > 100 Then
                    str10 = ">100"
                Else
                    str10 = Round(PL9_ver(i).flex_mom_fs_x_dx, 1).ToString
                End If

                ' str11 and str12 are formatted from the Y factors and are the strings the Y rows
                ' print.
                If PL9_ver(i).flex_mom_fs_y_sx > 100 Then
                    str11 = ">100"
                Else
                    str11 = Round(PL9_ver(i).flex_mom_fs_y_sx, 1).ToString
                End If

                If PL9_ver(i).flex_mom_fs_y_dx > 100 Then
                    str12 = ">100"
                Else
                    str12 = Round(PL9_ver(i).flex_mom_fs_y_dx, 1).ToString
                End If
                '-----------lato sinistro--y-------
                rig = New RelTabRiga(tab)
                ' The Y rows follow the X pattern: one sx row then one dx row per footing.
                el = New RelTabCella(rig)
                el.Inserisci((i + 1).ToString + "-sx" + If(PL9_ver(i).tos_y_sx, "-tozzo", "-snello"), st_tes)
                el = New RelTabCella(rig)
                ' The Y case pair comes from flex_ic_y_sx and flex_is_y_sx, printed one-based like
                ' the X pair.
                el.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_y_sx + 1, PL9_ver(i).flex_is_y_sx + 1), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momag_y_sx), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_y_sx_pos), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_y_sx_neg), st_tes)
                '
                el = New RelTabCella(rig)
                ' For Y sections, the width uses pm_b_Y and the reinforcement uses the
                ' areaAccLungY pair.
                el.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_Y, PL9_ver(i).pm_H), st_tes)
                '                
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungYsup), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungYinf), st_tes)
                '
                el = New RelTabCella(rig)
                ' The colour and the text both come from flex_mom_fs_y_sx, so a Y row never shows
                ' an X safety factor.
                If PL9_ver(i).flex_mom_fs_y_sx < 1 Then
                    el.Inserisci(str11, st_tes_S)
                Else
                    el.Inserisci(str11, st_tes_V)
                End If
                el = New RelTabCella(rig)
                ' The Y section position reads xsez_y_sxMom with one decimal, under the "Y sez."
                ' heading.
                el.Inserisci(String.Format("{0:N1}", PL9_ver(i).xsez_y_sxMom), st_tes)
                '---------------------------------
                '------------------------------
                rig = New RelTabRiga(tab)
                el = New RelTabCella(rig)
                ' The dx label appends the tos_y_dx flag. For example, footing index 0 with
                ' tos_y_dx True prints "1-dx-tozzo".
                el.Inserisci((i + 1).ToString + "-dx" + If(PL9_ver(i).tos_y_dx, "-tozzo", "-snello"), st_tes)
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_y_dx + 1, PL9_ver(i).flex_is_y_dx + 1), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momag_y_dx), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_y_dx_pos), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_y_dx_neg), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_Y, PL9_ver(i).pm_H), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungYsup), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungYinf), st_tes)
                '
                el = New RelTabCella(rig)
                If PL9_ver(i).flex_mom_fs_y_dx < 1 Then
                    el.Inserisci(str12, st_tes_S)
                Else
                    el.Inserisci(str12, st_tes_V)
                End If
                '
                el = New RelTabCella(rig)
                ' The dx position comes from xsez_y_dxMom, independent of the sx value.
                el.Inserisci(String.Format("{0:N1}", PL9_ver(i).xsez_y_dxMom), st_tes)
                '---------------------------------

            Next

            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            ' The Y moment table has the same ten columns as the X one, so the spacer keeps the
            ' same span.
            el.IntervalloColonne = 10
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.RigaDes = False
            el.Stile.RigaSin = False

            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            el.IntervalloColonne = 10
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.RigaDes = False
            el.Stile.RigaSin = False
            ' The Y moment caption closes this table in the small st_num style.
            el.Inserisci(" verifica flessionale lungo Y", st_num)
            '---------------------------------
            par = New RelEParagrafo(rl)
            ' This paragraph is where the Y shear block inserts its first blank line when both
            ' flags are on.
            par.Inserisci(" ")
        End If
        '-------------Message SLU----Taglio--------LUNGO Y
        Dim ss3 As String

        If rel_cb_18 Then
            ' par now points at the paragraph after the Y moment table, or at the one under the Y
            ' heading when rel_cb_17 is off.
            par.Inserisci(" ")
            ' The Y shear sub-heading repeats the X pattern: a level-3 title, a blank paragraph,
            ' then a new table.
            tit = New RelETitolo("- Taglio:", 3, rl)
            par = New RelEParagrafo(rl)
            par.Inserisci(" ")
            tab = New RelETabella(rl)
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            el.Inserisci("punto", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("caso-", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            If (PL5_DM_ok And PL4_DM_SLU_ok) Or PL5_EC_ok Then
                ' The Y shear header uses the same three-branch choice as the X shear header, with
                ' NTC tested last.
                el = New RelTabCella(rig)
                el.Inserisci("vsd", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("vrd1", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray

            ElseIf PL5_DM_ok And PL4_DM_TA_ok Then
                el = New RelTabCella(rig)
                el.Inserisci("Tau", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray

                el = New RelTabCella(rig)
                el.Inserisci("Tau c0", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
            ElseIf PL5_NTC_ok Then
                ' NTC adds the two "non rid." columns, the same four-column layout as the X shear
                ' table.
                el = New RelTabCella(rig)
                el.Inserisci("Vsd", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray

                el = New RelTabCella(rig)
                el.Inserisci("Vrd", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("Vsd non rid.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("Vrd non rid.", st_tes)
                el.StileCrea()
                el.Stile.RigaInf = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
            End If
            '
            el = New RelTabCella(rig)
            el.Inserisci("Sezione", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray

            el = New RelTabCella(rig)
            el.Inserisci("Af sup", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("Af inf", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("FS", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("Y sez.", st_tes)
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            el.Inserisci("maglia", st_tes)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("sest.", st_tes)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[daN]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[daN]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            ' The two extra [daN] cells follow the NTC branch of the header just above, so that
            ' branch and this test must be changed together.
            If PL5_NTC_ok Then

                el = New RelTabCella(rig)
                el.Inserisci("[daN]", st_num)
                el.StileCrea()
                el.Stile.RigaSup = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
                '
                el = New RelTabCella(rig)
                el.Inserisci("[daN]", st_num)
                el.StileCrea()
                el.Stile.RigaSup = False
                el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
                el.Stile.SfoColore = Color.LightGray
            End If
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm2]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm2]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("  ", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray
            '
            el = New RelTabCella(rig)
            el.Inserisci("[cm]", st_num)
            el.StileCrea()
            el.Stile.RigaSup = False
            el.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            el.Stile.SfoColore = Color.LightGray


            ' Same structure as the X shear loop, with _y_ fields for the values, the FS and the
            ' section position.
            For i = 0 To PL1_n_plinti - 1

                ' The loop formats all four shear factors. The Y rows print str15 and str16.
                If PL9_ver(i).flex_tag_fs_x_sx > 100 Then
                    str13 = ">100"
                Else
                    str13 = Round(PL9_ver(i).flex_tag_fs_x_sx, 1).ToString
                End If

                If PL9_ver(i).flex_tag_fs_x_dx > 100 Then
                    str14 = ">100"
                Else
                    str14 = Round(PL9_ver(i).flex_tag_fs_x_dx, 1).ToString
                End If

                If PL9_ver(i).flex_tag_fs_y_sx > 100 Then
                    str15 = ">100"
                Else
                    str15 = Round(PL9_ver(i).flex_tag_fs_y_sx, 1).ToString
                End If

                If PL9_ver(i).flex_tag_fs_y_dx > 100 Then
                    str16 = ">100"
                Else
                    str16 = Round(PL9_ver(i).flex_tag_fs_y_dx, 1).ToString
                End If

                '-----------lato sinistro--y-------
                rig = New RelTabRiga(tab)
                el = New RelTabCella(rig)
                ' ss3 holds the Y sx label. Like ss1, it carries only the number and side.
                ss3 = (i + 1).ToString + "-sx"
                el.Inserisci(ss3, st_tes)

                el = New RelTabCella(rig)
                ' The Y shear case pair uses the flex_ic_y/flex_is_y fields, the same as the Y
                ' moment row.
                el.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_y_sx + 1, PL9_ver(i).flex_is_y_sx + 1), st_tes)
                '
                If (PL5_NTC_ok) Then
                    ' The same rule as the X shear applies: reduced and unreduced columns only
                    ' when the reduced shear is non-zero and the unreduced resistance is positive.
                    ' Otherwise "-" fills the two unreduced cells.
                    If Abs(PL9_ver(i).tagag_rid_y_sx) > 0 AndAlso _
                        PL9_ver(i).tagres_nrid_y_sx > 0 Then
                        'domain
                        el = New RelTabCella(rig)
                        ' The reduced Y acting shear prints with N0, so 12345.6 prints as "12,346"
                        ' or "12.346" by culture.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_rid_y_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_y_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_y_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_nrid_y_sx), st_tes)
                    Else
                        'non domain
                        '
                        el = New RelTabCella(rig)
                        ' The non-domain Y branch prints the unreduced tagag_y_sx and tagres_y_sx,
                        ' then dashes.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_y_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_y_sx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("-"), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("-"), st_tes)
                    End If
                Else
                    el = New RelTabCella(rig)
                    el.Inserisci(String.Format("{0:N2}", PL9_ver(i).tagag_y_sx), st_tes)
                    '
                    el = New RelTabCella(rig)
                    el.Inserisci(String.Format("{0:N2}", PL9_ver(i).tagres_y_sx), st_tes)
                End If


                el = New RelTabCella(rig)
                ' The Y shear rows use pm_b_Y with the shared pm_H, and the Y reinforcement areas,
                ' as in the Y moment table.
                el.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_Y, PL9_ver(i).pm_H), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungYsup), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungYinf), st_tes)
                '
                el = New RelTabCella(rig)
                ' The shear FS cell for the Y sx row uses flex_tag_fs_y_sx for both its text and
                ' its colour.
                If PL9_ver(i).flex_tag_fs_y_sx < 1 Then
                    el.Inserisci(str15, st_tes_S)
                Else
                    el.Inserisci(str15, st_tes_V)
                End If
                '
                el = New RelTabCella(rig)
                ' The Y shear position comes from xsez_y_sxTag, separate from the moment position
                ' xsez_y_sxMom.
                el.Inserisci(String.Format("{0:N1}", PL9_ver(i).xsez_y_sxTag), st_tes)
                '---------------
                rig = New RelTabRiga(tab)
                el = New RelTabCella(rig)
                ' For example, footing index 4 prints "5-dx".
                el.Inserisci((i + 1).ToString + "-dx", st_tes)

                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_y_dx + 1, PL9_ver(i).flex_is_y_dx + 1), st_tes)
                '
                If (PL5_NTC_ok) Then
                    ' The dx side runs the same two-condition test with its own _y_dx fields,
                    ' independent of the sx result above.
                    If Abs(PL9_ver(i).tagag_rid_y_dx) > 0 AndAlso _
                        PL9_ver(i).tagres_nrid_y_dx > 0 Then
                        'domain
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_rid_y_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_y_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_y_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_nrid_y_dx), st_tes)
                    Else
                        'non domain
                        '
                        el = New RelTabCella(rig)
                        ' With no domain match, the dx row shows tagag_y_dx and tagres_y_dx,
                        ' followed by two dashes.
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagag_y_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("{0:N0}", PL9_ver(i).tagres_y_dx), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("-"), st_tes)
                        '
                        el = New RelTabCella(rig)
                        el.Inserisci(String.Format("-"), st_tes)
                    End If
                Else
                    el = New RelTabCella(rig)
                    ' The non-NTC Y dx values use two decimals with group separators, matching the
                    ' other non-NTC shear cells.
                    el.Inserisci(String.Format("{0:N2}", PL9_ver(i).tagag_y_dx), st_tes)
                    '
                    el = New RelTabCella(rig)
                    el.Inserisci(String.Format("{0:N2}", PL9_ver(i).tagres_y_dx), st_tes)
                End If

                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_Y, PL9_ver(i).pm_H), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungYsup), st_tes)
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungYinf), st_tes)
                '
                el = New RelTabCella(rig)
                ' The Y dx colour test uses flex_tag_fs_y_dx, the source of str16.
                If PL9_ver(i).flex_tag_fs_y_dx < 1 Then
                    el.Inserisci(str16, st_tes_S)
                Else
                    el.Inserisci(str16, st_tes_V)
                End If
                '
                el = New RelTabCella(rig)
                el.Inserisci(String.Format("{0:N1}", PL9_ver(i).xsez_y_dxTag), st_tes)
                '---------------------------------
            Next

            ' The Y shear table ends with the same spacer and caption rows as the other three
            ' tables.
            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            ' The span of 11 matches the NTC shear layout, the same as in the X shear table.
            el.IntervalloColonne = 11
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.RigaDes = False
            el.Stile.RigaSin = False

            rig = New RelTabRiga(tab)
            el = New RelTabCella(rig)
            ' The caption row repeats the spacer's span so both trailer rows have the same width.
            el.IntervalloColonne = 11
            el.StileCrea()
            el.Stile.RigaInf = False
            el.Stile.RigaDes = False
            el.Stile.RigaSin = False
            ' This last caption ends the chapter. No paragraph follows it inside this method.
            el.Inserisci(" verifica a taglio lungo Y", st_num)
            '---------------------------------
        End If

    End Sub


End Module

' Writes the flexural check of the super magrone into the report rl as two tables of moments: one
' for sections cut along X and one for sections cut along Y. Each element is built by passing its
' parent (rl, the table or the row) to its constructor. Nothing else adds it to the report, so the
' order of the calls is the order of the output. The values are read from module-level state:
' plinth count, types and pointers from the PL1_ arrays, the standard flags from PL4_/PL5_, and
' per-point results from PL9_ver, which must already be filled. Each table has two heading rows,
' two data rows for each listed point and two closing rows.
Imports MideVan

Partial Module ModuloRelazione


    ''' <summary>
    ''' Builds the whole X section first and then the Y section. The two halves are copies that
    ''' differ only in their labels and in the x/y fields of PL9_ver they read, so a change to one
    ''' column layout must be repeated in the other.
    ''' </summary>
    Public Sub Cap8_1_2(ByVal rl As RelRelazione)
        Dim i As Integer
        Dim par As RelEParagrafo
        Dim tab As RelETabella
        Dim cella As RelTabCella
        Dim testo As RelTesto
        Dim tit As RelETitolo
        Dim riga As RelTabRiga
        Dim stile_nor As RelStileTes
        Dim stile_rosso_grassetto As RelStileTes
        Dim stile_verde_grassetto As RelStileTes
        Dim stile_nor_8 As RelStileTes

        ' Styles are created once and shared by many cells. stile_nor_8 only shrinks the
        ' characters to height 8 and is used for the unit row and the caption.
        stile_nor_8 = New RelStileTes
        stile_nor_8.CarAltezza = 8
        stile_nor = New RelStileTes
        ' The red and green styles set only the character colour. They mark each factor of safety
        ' as below or at least 1.
        stile_rosso_grassetto = New RelStileTes
        stile_rosso_grassetto.CarColore = System.Drawing.Color.Red
        stile_verde_grassetto = New RelStileTes
        stile_verde_grassetto.CarColore = System.Drawing.Color.Green

        ' The returned title reference is not used again; constructing it with rl is what places
        ' it. The same holds for tit, par and testo further down.
        tit = New RelETitolo("- Verifica Flessionale Super Magrone.", 2, rl)

        ' A paragraph holding a single space acts as a blank line between blocks. The same pattern
        ' recurs before and after each heading.
        par = New RelEParagrafo(rl)
        par.Inserisci(" ")
        par = New RelEParagrafo(rl)
        ' Bold is set on the text's own style, which StileCrea must create before Stile can be
        ' written.
        testo = New RelTesto("- Analisi lungo X : - sezioni parallele al piano Y' - Z'")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        par.Inserisci(testo)

        par = New RelEParagrafo(rl)
        par.Inserisci(" ")

        tit = New RelETitolo("- Momenti:", 3, rl)
        par = New RelEParagrafo(rl)
        par.Inserisci(" ")
        ' The X table starts here. Its first row carries the column names, and the next row
        ' carries the matching units beneath them.
        tab = New RelETabella(rl)
        riga = New RelTabRiga(tab)

        ' Every heading cell calls StileCrea before touching Stile, then clears RigaInf. The cell
        ' below it in the unit row clears RigaSup, so name and unit form a two-line heading.
        cella = New RelTabCella(riga)
        cella.Inserisci("punto", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray

        cella = New RelTabCella(riga)
        cella.Inserisci("caso-", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro

        ' The two moment columns depend on the standard in use. In the first case, headings read
        ' Msd/Mrd. With DM and allowable stress (PL4_DM_TA_ok) they read M.ag/M.res. If neither
        ' condition holds, no moment headings are added, yet the data rows below still write seven
        ' cells.
        If (PL5_DM_ok And PL4_DM_SLU_ok) Or PL5_EC_ok Or PL5_NTC_ok Then
            cella = New RelTabCella(riga)
            cella.Inserisci("Msd", stile_nor)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New RelTabCella(riga)
            cella.Inserisci("Mrd", stile_nor)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
        ElseIf PL5_DM_ok And PL4_DM_TA_ok Then
            cella = New RelTabCella(riga)
            cella.Inserisci("M.ag", stile_nor)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New RelTabCella(riga)
            cella.Inserisci("M.res", stile_nor)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
        End If

        ' These three headings are always present: section as b*H, lower reinforcement area and
        ' factor of safety. Together with punto and caso they make seven columns when a moment
        ' pair is shown.
        cella = New RelTabCella(riga)
        cella.Inserisci("Sezione", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("Af inf", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("FS", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray

        ' The unit row is built in the same column order as the heading row above, one unit per
        ' heading. The FS column gets a blank cell because the factor has no unit.
        riga = New RelTabRiga(tab)
        cella = New RelTabCella(riga)
        cella.Inserisci("maglia", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("sest.", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("[daN*cm]", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci(" [daN*cm]", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci(" [cm]", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci(" [cm2]", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("  ", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray

        ' One pass per plinth index, 0 to PL1_n_plinti - 1. With no plinths, the loop body never
        ' runs and the table holds only headings and closing rows.
        For i = 0 To PL1_n_plinti - 1

            ' A square or rectangular plinth is skipped when its entry in the magrone flag array,
            ' reached through PL1_puntat_plinto(i), is True. Any other plinth type passes this
            ' test and goes on to the next check.
            Select Case PL1_tipo_plinto(i)
                Case tipo_plinto.quadrato
                    If PL1_pl_quad_magr(PL1_puntat_plinto(i)) Then
                        Continue For
                    End If
                Case tipo_plinto.rettangolare
                    If PL1_pl_rett_magr(PL1_puntat_plinto(i)) Then
                        Continue For
                    End If
            End Select

            ' Points for which PuntoMagliaSuPali returns True are also left out, so the table
            ' lists only the remaining points.
            If PuntoMagliaSuPali(i) Then Continue For

            ' Each listed point yields two rows, first the sx side and then the dx side.
            riga = New RelTabRiga(tab)

            cella = New RelTabCella(riga)
            ' Displayed numbers are 1-based. For example, i = 0 gives the label "1-sx", and the dx
            ' row below gives "1-dx".
            cella.Inserisci("" & (i + 1).ToString & "-sx", stile_nor)
            cella = New RelTabCella(riga)
            ' The combination and section indices are stored 0-based and shown with 1 added. For
            ' example, flex_ic_x_sx = 2 and flex_is_x_sx = 0 print as "3-1".
            cella.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_x_sx + 1, PL9_ver(i).flex_is_x_sx + 1), stile_nor)
            cella = New RelTabCella(riga)
            ' The format "{0:0}" rounds the moment to a whole number with no decimals. For
            ' example, 12345.6 prints as 12346.
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).momag_x_sx_magr), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_x_sx_magr), stile_nor)
            cella = New RelTabCella(riga)
            ' Section width along X and height are each rounded and joined with "*". For example,
            ' 100.4 and 59.6 print as "100*60".
            cella.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_x_magr, PL9_ver(i).pm_H_magr), stile_nor)
            cella = New RelTabCella(riga)
            ' The reinforcement area along X is one value per point, so the sx and dx rows show
            ' the same figure.
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungX_magr), stile_nor)
            cella = New RelTabCella(riga)
            ' A factor of safety below 1 is written in red and anything from 1 up in green. For
            ' example, 0.98 is red and 1.00 is green. "N2" keeps two decimals and uses group
            ' separators, following the current culture.
            If PL9_ver(i).flex_mom_fs_x_sx_magr < 1 Then
                cella.Inserisci(String.Format("{0:N2}", PL9_ver(i).flex_mom_fs_x_sx_magr), stile_rosso_grassetto)
            Else
                cella.Inserisci(String.Format("{0:N2}", PL9_ver(i).flex_mom_fs_x_sx_magr), stile_verde_grassetto)
            End If

            ' The dx row repeats the sx layout using the _dx fields. The section and area cells
            ' are shared with the sx row.
            riga = New RelTabRiga(tab)

            cella = New RelTabCella(riga)
            cella.Inserisci("" & (i + 1).ToString & "-dx", stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_x_dx + 1, PL9_ver(i).flex_is_x_dx + 1), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).momag_x_dx_magr), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_x_dx_magr), stile_nor)
            cella = New RelTabCella(riga)
            ' Same width, height and area as the sx row above, because these fields have no sx/dx
            ' split.
            cella.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_x_magr, PL9_ver(i).pm_H_magr), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungX_magr), stile_nor)
            cella = New RelTabCella(riga)
            If PL9_ver(i).flex_mom_fs_x_dx_magr < 1 Then
                cella.Inserisci(String.Format("{0:N2}", PL9_ver(i).flex_mom_fs_x_dx_magr), stile_rosso_grassetto)
            Else
                cella.Inserisci(String.Format("{0:N2}", PL9_ver(i).flex_mom_fs_x_dx_magr), stile_verde_grassetto)
            End If
        Next i

        ' A single cell spans the seven columns, and its bottom, right and left borders are turned
        ' off. It separates the data from the caption.
        riga = New RelTabRiga(tab)
        cella = New RelTabCella(riga)
        cella.IntervalloColonne = 7
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.RigaDes = False
        cella.Stile.RigaSin = False

        ' A second full-width row without side or bottom borders carries the small caption naming
        ' the X check.
        riga = New RelTabRiga(tab)
        cella = New RelTabCella(riga)
        cella.IntervalloColonne = 7
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.RigaDes = False
        cella.Stile.RigaSin = False
        cella.Inserisci(" verifica flessionale lungo X", stile_nor_8)

        ' The Y section begins and repeats the X structure in the same order.
        par = New RelEParagrafo(rl)
        par.Inserisci(" ")

        par = New RelEParagrafo(rl)
        testo = New RelTesto("- Analisi lungo Y : - sezioni parallele al piano X' - Z'")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        par.Inserisci(testo)

        par = New RelEParagrafo(rl)
        par.Inserisci(" ")

        tit = New RelETitolo("- Momenti:", 3, rl)
        par = New RelEParagrafo(rl)
        par.Inserisci(" ")
        ' The Y table starts here. It is a separate RelETabella, so its rows do not mix with the X
        ' table above.
        tab = New RelETabella(rl)
        riga = New RelTabRiga(tab)

        cella = New RelTabCella(riga)
        cella.Inserisci("punto", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray

        cella = New RelTabCella(riga)
        cella.Inserisci("caso-", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray

        ' Uses the same standard test as the X table, so both tables show the same moment headings
        ' for a given set of flags.
        If (PL5_DM_ok And PL4_DM_SLU_ok) Or PL5_EC_ok Or PL5_NTC_ok Then
            cella = New RelTabCella(riga)
            cella.Inserisci("Msd", stile_nor)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New RelTabCella(riga)
            cella.Inserisci("Mrd", stile_nor)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
        ElseIf PL5_DM_ok And PL4_DM_TA_ok Then
            cella = New RelTabCella(riga)
            cella.Inserisci("M.ag", stile_nor)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
            cella = New RelTabCella(riga)
            cella.Inserisci("M.res", stile_nor)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            cella.Stile.SfoColore = Color.LightGray
        End If

        cella = New RelTabCella(riga)
        cella.Inserisci("Sezione", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("Af inf", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("FS", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray

        ' The unit row for Y mirrors the heading row cell for cell, with the same blank cell under
        ' FS.
        riga = New RelTabRiga(tab)
        cella = New RelTabCella(riga)
        cella.Inserisci("maglia", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("sest.", stile_nor)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("[daN*cm]", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci(" [daN*cm]", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci(" [cm]", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("[cm2]", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray
        cella = New RelTabCella(riga)
        cella.Inserisci("  ", stile_nor_8)
        cella.StileCrea()
        cella.Stile.RigaSup = False
        cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        cella.Stile.SfoColore = Color.LightGray


        ' Same filter as the X loop, so both tables list exactly the same points in the same
        ' order.
        For i = 0 To PL1_n_plinti - 1

            Select Case PL1_tipo_plinto(i)
                Case tipo_plinto.quadrato
                    If PL1_pl_quad_magr(PL1_puntat_plinto(i)) Then
                        Continue For
                    End If
                Case tipo_plinto.rettangolare
                    If PL1_pl_rett_magr(PL1_puntat_plinto(i)) Then
                        Continue For
                    End If
            End Select

            ' Points on piles are skipped here as well, keeping the Y rows aligned with the X
            ' rows.
            If PuntoMagliaSuPali(i) Then Continue For

            riga = New RelTabRiga(tab)

            cella = New RelTabCella(riga)
            cella.Inserisci("" & (i + 1).ToString & "-sx", stile_nor)
            cella = New RelTabCella(riga)
            ' Combination and section indices for Y come from the _y_ fields and are shown
            ' 1-based, as in the X table.
            cella.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_y_sx + 1, PL9_ver(i).flex_is_y_sx + 1), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).momag_y_sx_magr), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_y_sx_magr), stile_nor)
            cella = New RelTabCella(riga)
            ' The width comes from pm_b_Y_magr instead of the X width. The height pm_H_magr is the
            ' same field used along X.
            cella.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_Y_magr, PL9_ver(i).pm_H_magr), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungY_magr), stile_nor)
            cella = New RelTabCella(riga)
            ' Same colouring rule as along X: red below 1, otherwise green, with two decimals.
            If PL9_ver(i).flex_mom_fs_y_sx_magr < 1 Then
                cella.Inserisci(String.Format("{0:N2}", PL9_ver(i).flex_mom_fs_y_sx_magr), stile_rosso_grassetto)
            Else
                cella.Inserisci(String.Format("{0:N2}", PL9_ver(i).flex_mom_fs_y_sx_magr), stile_verde_grassetto)
            End If

            ' The dx row for Y uses the _y_dx fields. Width, height and area are repeated from the
            ' sx row.
            riga = New RelTabRiga(tab)

            cella = New RelTabCella(riga)
            cella.Inserisci("" & (i + 1).ToString & "-dx", stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0}-{1}", PL9_ver(i).flex_ic_y_dx + 1, PL9_ver(i).flex_is_y_dx + 1), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).momag_y_dx_magr), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).momres_y_dx_magr), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}*{1:0}", PL9_ver(i).pm_b_Y_magr, PL9_ver(i).pm_H_magr), stile_nor)
            cella = New RelTabCella(riga)
            cella.Inserisci(String.Format("{0:0}", PL9_ver(i).areaAccLungY_magr), stile_nor)
            cella = New RelTabCella(riga)
            If PL9_ver(i).flex_mom_fs_y_dx_magr < 1 Then
                cella.Inserisci(String.Format("{0:N2}", PL9_ver(i).flex_mom_fs_y_dx_magr), stile_rosso_grassetto)
            Else
                cella.Inserisci(String.Format("{0:N2}", PL9_ver(i).flex_mom_fs_y_dx_magr), stile_verde_grassetto)
            End If
        Next i

        ' A borderless full-width spacer row spanning seven columns, as in the X table.
        riga = New RelTabRiga(tab)
        cella = New RelTabCella(riga)
        cella.IntervalloColonne = 7
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.RigaDes = False
        cella.Stile.RigaSin = False

        ' The caption row for the Y table, written in the small 8-height style.
        riga = New RelTabRiga(tab)
        cella = New RelTabCella(riga)
        cella.IntervalloColonne = 7
        cella.StileCrea()
        cella.Stile.RigaInf = False
        cella.Stile.RigaDes = False
        cella.Stile.RigaSin = False
        cella.Inserisci(" verifica flessionale lungo Y", stile_nor_8)

    End Sub


End Module

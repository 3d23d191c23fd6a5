' Builds the soil chapter of a report into the document passed as rl, with every label in the
' language selected by lc through lin_txt_. After a level-2 heading, two optional sections follow,
' each switched by its own flag. The first lists the back and front ground profiles side by side.
' The second builds a four-column table covering each soil horizon, up to two fill zones and the
' groundwater line, and includes a drawing generated for each row. All values are read from the
' shared Module1_mur data. Each report element receives its container in its constructor and
' nothing else adds it, so the order of construction is the order of the output.
Imports MideVan.RelStileTes
Imports MideVan.RelStileCel

Namespace TorreVik
Partial Module Relazione

    ''' <summary>
    ''' rl is the report that every heading, paragraph and table is created in, and lc is forwarded
    ''' to every lin_txt_ call and to Img_Geometria to pick the language. The method returns nothing
    ''' and only appends to rl.
    ''' </summary>
    Public Sub Cap_Terreno(ByVal rl As MideVan.RelRelazione, ByVal lc As String)

        Dim temp As String
        Dim par As MideVan.RelEParagrafo
        Dim tab As MideVan.RelETabella
        Dim cella As MideVan.RelTabCella
        Dim titolo As MideVan.RelETitolo
        Dim riga As MideVan.RelTabRiga
        ' Three text styles are shared by every cell: stile_n is the default, stile_b is bold for
        ' headers, and stile_p sets character height 8 for captions and coordinate lists.
        Dim stile_n As MideVan.RelStileTes
        Dim stile_b As MideVan.RelStileTes
        Dim stile_p As MideVan.RelStileTes

        stile_p = New MideVan.RelStileTes
        stile_p.CarAltezza = 8

        stile_n = New MideVan.RelStileTes

        stile_b = New MideVan.RelStileTes
        stile_b.Grassetto = True

        ' The heading object is built only to attach it to rl. The variable is overwritten later
        ' without being read.
        titolo = New MideVan.RelETitolo(lin_txt_("- Terreno", "- Soil horizons", lc), 2, rl)
        ' Paragraphs holding a single space are used as vertical spacers between headings and
        ' tables.
        par = New MideVan.RelEParagrafo(rl)
        par.Inserisci(" ")

        'TERRENO
        If rel_cb_12 = True Then
            ' Profile section, shown only when rel_cb_12 is True. It produces a seven-column
            ' table: point, x and z for the back profile, a "-" separator column, then point, x
            ' and z for the front profile.
            titolo = New MideVan.RelETitolo(lin_txt_("- Profili di Monte e Valle", "- Geometry of the backfill zone and of the soil in front of the wall", lc), 3, rl)
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci(" ")
            Dim max, i As Integer
            tab = New MideVan.RelETabella(rl)

            ' First header row. Turning off the inner left and right borders on the three back
            ' cells and the three front cells makes each group read as one band titled BACK or
            ' FRONT. The separator cell keeps both its borders.
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            ' StileCrea is called before Stile is touched in every cell that changes border,
            ' colour or alignment.
            cella.StileCrea()
            cella.Stile.RigaDes = False
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(lin_txt_("MONTE", "BACK", lc), stile_b)
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(" ")
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(" ")
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.RigaDes = True
            cella.Stile.RigaSin = True
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci("-")
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(lin_txt_("VALLE", "FRONT", lc), stile_b)
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(" ")
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.RigaDes = True
            cella.Stile.RigaSin = False
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(" ")


            ' Second header row, holding the column captions for both halves. The units are fixed
            ' as cm.
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(lin_txt_(" punto ", " point ", lc))
            cella.StileCrea()
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(" x [cm]")
            cella.StileCrea()
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(" z [cm]")
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci("-")
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(lin_txt_(" punto ", " point ", lc))
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(" x [cm]")
            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.SfoColore = Color.LightGray
            cella.Inserisci(" z [cm]")

            ' One data row is produced for each point of the longer profile. For example, with 3
            ' back points and 5 front points, max is 5 and five rows are written. If both counts
            ' are 0, no data rows appear.
            max = Math.Max(Module1_mur.TRF1_prf_M_num, Module1_mur.TRF1_prf_V_num)
            For i = 0 To max - 1

                riga = New MideVan.RelTabRiga(tab)
                ' When the back profile has run out of points, three blank cells are written
                ' instead. This keeps every row at seven cells, so the front columns stay aligned.
                ' The same holds for the front half below.
                If i <= Module1_mur.TRF1_prf_M_num - 1 Then
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("" & (i + 1).ToString, stile_n)
                    cella = New MideVan.RelTabCella(riga)
                    ' Coordinates are shown as whole numbers through Math.Round, which by default
                    ' rounds halves to the even neighbour: 12.5 gives 12 and 13.5 gives 14.
                    cella.Inserisci(Math.Round(Module1_mur.TRF1_prf_M_x(i)).ToString, stile_n)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(Math.Round(Module1_mur.TRF1_prf_M_z(i)).ToString, stile_n)
                Else
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(" ", stile_n)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(" ", stile_n)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(" ", stile_n)
                End If
                ' The separator cell is written on every row, whether or not either profile has a
                ' point on it, so the "-" column is continuous.
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("-")
                If i <= Module1_mur.TRF1_prf_V_num - 1 Then
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("" & (i + 1).ToString, stile_n)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(Math.Round(Module1_mur.TRF1_prf_V_x(i)).ToString, stile_n)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(Math.Round(Module1_mur.TRF1_prf_V_z(i)).ToString, stile_n)
                Else
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(" ", stile_n)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(" ", stile_n)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(" ", stile_n)
                End If
            Next i

            ' Closing rows span all seven columns and have their bottom, left and right borders
            ' off. The first is an empty spacer and the second carries the caption in the small
            ' stile_p style.
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 7
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False

            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 7
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False
            cella.Inserisci(lin_txt_("Coordinate vertici profilo di monte e di valle.", "Coordinates of the front wall and back wall ground level geometry.", lc), stile_p)
        End If

        'strati
        If rel_cb_13 = True Then


            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci(" ")

            ' Horizon section, shown only when rel_cb_13 is True. Its four columns are: horizon
            ' and soil, input data, drawing, and polygon coordinates.
            titolo = New MideVan.RelETitolo(lin_txt_("- Strati", "- Soil horizons", lc), 3, rl)
            par = New MideVan.RelEParagrafo(rl)
            par.Inserisci(" ")
            Dim h_i, k, S, i As Integer
            Dim punter As Integer
            Dim opzionidisegno As OpzioniDisegno

            tab = New MideVan.RelETabella(rl)
            ' The header is split over two rows. The first row turns off its bottom border and the
            ' second turns off its top border, so each pair of words reads as one two-line gray
            ' header cell.
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(lin_txt_("strato e", "horizon and", lc), stile_b)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(lin_txt_("dati", "input", lc), stile_b)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(lin_txt_("disegno", "horizon", lc), stile_b)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(lin_txt_("coord.", "coord.", lc), stile_b)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.SfoColore = Color.LightGray

            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(lin_txt_("terreno", "soil type", lc), stile_b)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(lin_txt_("inseriti", "data", lc), stile_b)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(lin_txt_("strato", "drawing", lc), stile_b)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.SfoColore = Color.LightGray
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci(lin_txt_("(x;z)", "(x;z)", lc), stile_b)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.SfoColore = Color.LightGray

            ' One row is written for each horizon. If TRF1_str_num is 0, only the header and the
            ' closing rows are produced.
            For h_i = 0 To Module1_mur.TRF1_str_num - 1
                riga = New MideVan.RelTabRiga(tab)
                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro
                cella.Inserisci("- " & (h_i + 1).ToString & " -", stile_n)
                cella.ACapo()

                ' punter is the index of the soil assigned to this horizon. All of the soil
                ' properties below are read at punter, not at h_i, so several horizons can share
                ' one soil.
                punter = Module1_mur.TRF1_str_punter(h_i)
                cella.Inserisci(lin_txt_("Strato ", "Horizon ", lc) & (h_i + 1).ToString & " (" & Module1_mur.TRF1_str_des(h_i) & ")", stile_n)
                cella.ACapo()
                ' The soil type is passed through the two-argument lin_txt_ with lc to get its
                ' label, and the soil number is shown one-based as punter + 1.
                cella.Inserisci(lin_txt_("Terreno ", "Soil ", lc) & (punter + 1).ToString & " (" & lin_txt_(Module1_mur.TRF1_ter_tipo(punter), lc) & ")", stile_n)
                cella.ACapo()
                cella.Inserisci("(" & Module1_mur.TRF1_ter_desc(punter) & ")", stile_n)
                cella.ACapo()
                cella.Inserisci("c' = " & Module1_mur.TRF1_ter_coe(punter).ToString & " daN/cm2", stile_n)
                cella.ACapo()
                ' The letters g and j are inserted in the Greek character type to print the
                ' symbols for unit weight and friction angle. The values that follow go in the
                ' normal style.
                cella.Inserisci("g", MideVan.RelStileTes.RelCarTipo.Greco)
                cella.Inserisci(" = " & Module1_mur.TRF1_ter_g_d(punter).ToString & " daN/cm3", stile_n)
                cella.ACapo()
                cella.Inserisci("j", MideVan.RelStileTes.RelCarTipo.Greco)
                cella.Inserisci(" = " & Module1_mur.TRF1_ter_phi(punter).ToString & " °", stile_n)
                ' An extra line is added only for cohesive soil (the su value, labelled c with a
                ' "u" in the Apice position) or rock (the qu value). Any other type stops after
                ' the friction angle.
                If Module1_mur.TRF1_ter_tipo(punter) = Tipo_Ter.coesivo Then
                    cella.ACapo()
                    cella.Inserisci("c")
                    cella.Inserisci("u", RelPosTesto.Apice)
                    cella.Inserisci(" =" & Module1_mur.TRF1_ter_su(punter).ToString & " daN/cm2", stile_n)
                ElseIf Module1_mur.TRF1_ter_tipo(punter) = Tipo_Ter.roccia Then
                    cella.ACapo()
                    cella.Inserisci("q")
                    cella.Inserisci("u", RelPosTesto.Apice)
                    cella.Inserisci(" =" & Module1_mur.TRF1_ter_qu(punter).ToString & " daN/cm2", stile_n)
                End If

                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro
                cella.Inserisci("h = " & Module1_mur.TRF1_str_h(h_i).ToString, stile_n)
                cella.ACapo()
                ' When the back and front inclinations are equal, a single "i" line is printed.
                ' Otherwise two lines labelled back and front are printed.
                If Module1_mur.TRF1_str_im(h_i) = Module1_mur.TRF1_str_iv(h_i) Then
                    cella.Inserisci("i = " & Module1_mur.TRF1_str_im(h_i).ToString & "°", stile_n)
                Else
                    cella.Inserisci("i " & lin_txt_("(monte)", "(back)", lc) & " = " & Module1_mur.TRF1_str_im(h_i).ToString & "°", stile_n)
                    cella.ACapo()
                    cella.Inserisci("i " & lin_txt_("(valle)", "(front)", lc) & " = " & Module1_mur.TRF1_str_iv(h_i).ToString & "°", stile_n)
                End If

                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHSinistra
                ' GetTempFileName creates a uniquely named empty file and returns its path.
                ' Img_Geometria receives that path and the cell embeds it as a JPEG, so the
                ' drawing must be written there before Immagine is called.
                temp = System.IO.Path.GetTempFileName()
                opzionidisegno = New OpzioniDisegno
                ' The options start from the layer defaults. Then only this horizon is selected
                ' through dis_ter_ind = h_i, and fill-zone and groundwater drawing are both turned
                ' off.
                opzionidisegno.ImpostaDefault_Strato()
                opzionidisegno.dis_ter_ind = h_i
                opzionidisegno.dis_ter_zon = False
                opzionidisegno.dis_ter_fld = False
                Call Img_Geometria(temp, opzionidisegno, lc)
                ' The image is placed with the Massime sizing mode and limits 4.5 and 8. The fill
                ' and groundwater rows use 5 and 21.
                cella.Immagine(temp, MideVan.RelImmagine.RelImgFormato.Jpeg, MideVan.RelStileImm.RelDimImmagine.Massime, 4.5, 8)

                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro
                ' A horizon can consist of several polygons, stored in poldb_str with the polygon
                ' index first and the horizon second. The vertex lists of consecutive polygons are
                ' separated by a line break.
                For k = 0 To Module1_mur.poldb_str_n(h_i) - 1
                    If k > 0 Then cella.ACapo()
                    ' Vertices are numbered from 1 within each polygon and rounded to whole units.
                    ' A line break follows every vertex except the last, so no empty trailing line
                    ' is left in the cell.
                    For S = 0 To Module1_mur.poldb_str(k, h_i).NumVertici - 1
                        cella.Inserisci((S + 1).ToString & " (" & Math.Round(Module1_mur.poldb_str(k, h_i).Vertice(S).x, 0).ToString & ";" & Math.Round(Module1_mur.poldb_str(k, h_i).Vertice(S).y, 0).ToString & ")", stile_p)
                        If S < Module1_mur.poldb_str(k, h_i).NumVertici - 1 Then cella.ACapo()
                    Next S
                Next k


            Next h_i


            ' The first fill zone gets its own row, only when TRF1_zona1_si is set. Its soil is
            ' found through TRF1_zona1_punter in the same soil arrays that the horizons use. In
            ' this row the symbols are written as plain text, not in the Greek character type.
            If Module1_mur.TRF1_zona1_si Then
                riga = New MideVan.RelTabRiga(tab)
                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro
                punter = Module1_mur.TRF1_zona1_punter
                cella.Inserisci(lin_txt_("Riempimento", "Fill", lc), stile_n)
                cella.ACapo()
                cella.Inserisci(lin_txt_("Terreno ", "Soil ", lc) & (Module1_mur.TRF1_zona1_punter + 1).ToString & " (" & lin_txt_(Module1_mur.TRF1_ter_tipo(punter), lc) & ")", stile_n)
                cella.ACapo()
                cella.Inserisci("(" & Module1_mur.TRF1_ter_desc(punter) & ")", stile_n)
                cella.ACapo()
                cella.Inserisci("c' = " & Module1_mur.TRF1_ter_coe(punter).ToString & " daN/cm2", stile_n)
                cella.ACapo()
                cella.Inserisci("gamma = " & Module1_mur.TRF1_ter_g_d(punter).ToString & " daN/cm3", stile_n)
                cella.ACapo()
                cella.Inserisci("Ø = " & Module1_mur.TRF1_ter_phi(punter).ToString & " °", stile_n)
                If Module1_mur.TRF1_ter_tipo(punter) = Tipo_Ter.coesivo Then
                    cella.ACapo()
                    cella.Inserisci("cu =" & Module1_mur.TRF1_ter_su(punter).ToString & " daN/cm2", stile_n)
                ElseIf Module1_mur.TRF1_ter_tipo(punter) = Tipo_Ter.roccia Then
                    cella.ACapo()
                    cella.Inserisci("qu =" & Module1_mur.TRF1_ter_qu(punter).ToString & " daN/cm2", stile_n)
                End If
                ' This second cell is created styled but left empty. It keeps the row at four
                ' cells so the drawing and coordinates fall under their headers.
                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro

                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHSinistra
                temp = System.IO.Path.GetTempFileName()
                opzionidisegno = New OpzioniDisegno
                opzionidisegno.ImpostaDefault_Strato()
                ' The drawing options use index -2 instead of a horizon index and turn on
                ' dis_ter_zon, leaving groundwater off.
                opzionidisegno.dis_ter_ind = -2
                opzionidisegno.dis_ter_zon = True
                opzionidisegno.dis_ter_fld = False
                Call Img_Geometria(temp, opzionidisegno, lc)
                cella.Immagine(temp, MideVan.RelImmagine.RelImgFormato.Jpeg, MideVan.RelStileImm.RelDimImmagine.Massime, 5, 21)
                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro

                ' The zone is described by its two points p1 and p2, each rounded to whole units
                ' and numbered 1 and 2.
                cella.Inserisci("1 (" & Math.Round(Module1_mur.TRF1_zona1_p1.x, 0).ToString & ";" & Math.Round(Module1_mur.TRF1_zona1_p1.y, 0).ToString & ")", stile_p)
                cella.ACapo()
                cella.Inserisci("2 (" & Math.Round(Module1_mur.TRF1_zona1_p2.x, 0).ToString & ";" & Math.Round(Module1_mur.TRF1_zona1_p2.y, 0).ToString & ")", stile_p)
            End If

            ' The second fill zone repeats the first zone's row, reading the zona2 fields. Its
            ' drawing options are identical to zone 1's, so Img_Geometria gets the same settings
            ' for both rows.
            If Module1_mur.TRF1_zona2_si Then
                riga = New MideVan.RelTabRiga(tab)
                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro
                punter = Module1_mur.TRF1_zona2_punter
                cella.Inserisci(lin_txt_("Riempimento", "Fill", lc), stile_n)
                cella.ACapo()
                cella.Inserisci(lin_txt_("Terreno ", "Soil ", lc) & (Module1_mur.TRF1_zona2_punter + 1).ToString & " (" & lin_txt_(Module1_mur.TRF1_ter_tipo(punter), lc) & ")", stile_n)
                cella.ACapo()
                cella.Inserisci("(" & Module1_mur.TRF1_ter_desc(punter) & ")", stile_n)
                cella.ACapo()
                cella.Inserisci("c' = " & Module1_mur.TRF1_ter_coe(punter).ToString & " daN/cm2", stile_n)
                cella.ACapo()
                cella.Inserisci("gamma = " & Module1_mur.TRF1_ter_g_d(punter).ToString & " daN/cm3", stile_n)
                cella.ACapo()
                cella.Inserisci("Ø = " & Module1_mur.TRF1_ter_phi(punter).ToString & " °", stile_n)
                If Module1_mur.TRF1_ter_tipo(punter) = Tipo_Ter.coesivo Then
                    cella.ACapo()
                    cella.Inserisci("cu =" & Module1_mur.TRF1_ter_su(punter).ToString & " daN/cm2", stile_n)
                ElseIf Module1_mur.TRF1_ter_tipo(punter) = Tipo_Ter.roccia Then
                    cella.ACapo()
                    cella.Inserisci("qu =" & Module1_mur.TRF1_ter_qu(punter).ToString & " daN/cm2", stile_n)
                End If

                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro

                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHSinistra
                temp = System.IO.Path.GetTempFileName()
                opzionidisegno = New OpzioniDisegno
                opzionidisegno.ImpostaDefault_Strato()
                opzionidisegno.dis_ter_ind = -2
                opzionidisegno.dis_ter_zon = True
                opzionidisegno.dis_ter_fld = False
                Call Img_Geometria(temp, opzionidisegno, lc)
                cella.Immagine(temp, MideVan.RelImmagine.RelImgFormato.Jpeg, MideVan.RelStileImm.RelDimImmagine.Massime, 5, 21)
                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro

                cella.Inserisci("1 (" & Math.Round(Module1_mur.TRF1_zona2_p1.x, 0).ToString & ";" & Math.Round(Module1_mur.TRF1_zona2_p1.y, 0).ToString & ")", stile_p)
                cella.ACapo()
                cella.Inserisci("2 (" & Math.Round(Module1_mur.TRF1_zona2_p2.x, 0).ToString & ";" & Math.Round(Module1_mur.TRF1_zona2_p2.y, 0).ToString & ")", stile_p)
            End If

            ' The groundwater row is written only when TRF1_fld_si is set. Its second column lists
            ' the three levels hV, hM and hI.
            If Module1_mur.TRF1_fld_si Then
                riga = New MideVan.RelTabRiga(tab)
                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro

                cella.Inserisci(lin_txt_("- falda -", "- ground water -", lc), stile_n)
                cella.ACapo()
                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro

                cella.Inserisci("hV = " & Module1_mur.TRF1_fld_h_V.ToString, stile_n)
                cella.ACapo()
                cella.Inserisci("hM = " & Module1_mur.TRF1_fld_h_M.ToString, stile_n)
                cella.ACapo()
                cella.Inserisci("hI = " & Module1_mur.TRF1_fld_h_I.ToString, stile_n)

                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHSinistra
                temp = System.IO.Path.GetTempFileName()
                opzionidisegno = New OpzioniDisegno
                opzionidisegno.ImpostaDefault_Strato()
                ' For this drawing, index -2 is used again, the zone flag is off and dis_ter_fld
                ' is on.
                opzionidisegno.dis_ter_ind = -2
                opzionidisegno.dis_ter_zon = False
                opzionidisegno.dis_ter_fld = True
                Call Img_Geometria(temp, opzionidisegno, lc)
                cella.Immagine(temp, MideVan.RelImmagine.RelImgFormato.Jpeg, MideVan.RelStileImm.RelDimImmagine.Massime, 5, 21)
                cella = New MideVan.RelTabCella(riga)
                cella.StileCrea()
                cella.Stile.Allineamento = RelAllCella.VCentroHCentro

                ' The vertices of the groundwater polyline are listed one per line, numbered from
                ' 1, with no break after the last. If the polyline has no vertices, the cell stays
                ' empty.
                For i = 0 To Module1_mur.poldb_falda.NumVertici - 1
                    cella.Inserisci((i + 1).ToString & " (" & Math.Round(Module1_mur.poldb_falda.Vertice(i).x, 0).ToString & ";" & Math.Round(Module1_mur.poldb_falda.Vertice(i).y, 0).ToString & ")", stile_p)
                    If i < Module1_mur.poldb_falda.NumVertici - 1 Then cella.ACapo()
                Next

            End If

            ' The table is closed the same way as the profile table. Two rows span all four
            ' columns, one empty and one holding the caption in stile_p.
            riga = New MideVan.RelTabRiga(tab)
            cella = New MideVan.RelTabCella(riga)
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
            cella.Inserisci(lin_txt_("Stratigrafia.", "Soil horizons.", lc), stile_p)
        End If

    End Sub


End Module
End Namespace

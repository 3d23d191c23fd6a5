' Builds the stratigraphy chapter of a report by creating titles, paragraphs, images and tables
' for the report object `rl`. Nothing in it returns a value; all content comes from module-level
' state: the `PL1_` point arrays, the `PL3_` stratigraphy, soil and test arrays, and the flags
' `rel_cb_5` and `rel_cb_6`, which switch on the two main sections. Every title, paragraph, image
' and table is made by passing `rl` to its constructor. Rows are made from their table and cells
' from their row, so the order of these calls is the order in which content is produced. Each
' image is first written to a fresh temporary file by a `SalvaImmagine...` helper, and the image
' element is then built from that path.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Module ModuloRelazione


    ''' <summary>
    ''' Always emits the level-1 chapter title. With `rel_cb_5` it adds the plan, the
    ''' per-stratigraphy sections and the soil list; with `rel_cb_6` it adds the SPT/CPT tests. If
    ''' both flags are False, only the title is produced.
    ''' </summary>
    Public Sub Capitolo_3(ByVal rl As MideVan.RelRelazione)
        ' ------------------------------------------------

    ReDim PL3_clr.PL3_intest_start(2)
    ' Each `ReDim` without `Preserve` reallocates the array with upper bound 2, so it holds three
    ' elements, and any earlier contents are discarded.
    ReDim PL3_clr.PL3_intest_std(2)
    ReDim PL3_clr.PL3_intest_sn(2)
    ReDim PL3_clr.PL3_intest_sd(2)
    ReDim PL3_clr.PL3_intest(2)

    ' Default text style, used for almost every cell and property paragraph below.
    Dim stile_1 As MideVan.RelStileTes

    ' Smaller text style, with character height 8, used for the unit row of each table and for the
    ' caption row under it.
    Dim stl_myTes As MideVan.RelStileTes
    Dim stl_rosso As MideVan.RelStileTes
    Dim stl_verde As MideVan.RelStileTes
    stl_myTes = New MideVan.RelStileTes
    stl_myTes.CarAltezza = 8
    stile_1 = New MideVan.RelStileTes
    stl_rosso = New MideVan.RelStileTes
    stl_rosso.CarColore = System.Drawing.Color.Red
    stl_verde = New MideVan.RelStileTes
    stl_verde.CarColore = System.Drawing.Color.Green
    Dim uni As MideVan.UMisConvenzioni = MideVan.UMisConvenzioni.Predefinito
    Dim opztxt As MideVan.UMis.OpzTesto = MideVan.UMis.OpzTesto.Predefinito
    ' ------------------
    Dim Immagine As MideVan.RelEImmagine
    Dim paragr As MideVan.RelEParagrafo
    Dim tabel As MideVan.RelETabella
    Dim cell As MideVan.RelTabCella
    Dim testo As MideVan.RelTesto
    Dim titolo As MideVan.RelETitolo
    Dim riga As MideVan.RelTabRiga
    ' Figure counter. It starts at 0 and is raised to 1 right after the chapter title, so the plan
    ' figure is captioned "Figura 1.1". It is not incremented again in this routine.
    Dim num_csf As Integer = 0
    '---num_csf
    Dim ii As Integer, jj As Integer, kk As Integer
    Dim unStringa As String
    '--------------------------------

    Dim ImmPlanim As String

    ' Level-1 title; level 2 and level 3 are used for the sections and subsections below.
    titolo = New MideVan.RelETitolo(" - Stratigrafia.", 1, rl)
    num_csf = num_csf + 1
    '---num_csf

    If (rel_cb_5) Then


            'stratigrafia generale  -----
            titolo = New MideVan.RelETitolo(" - Distribuzione tipi di stratigrafie su pianta.", 2, rl)
            ' Empty paragraphs like this one only add vertical space between blocks.
            paragr = New MideVan.RelEParagrafo(rl)
        paragr.Inserisci("")
        ' Wording depends on the stratigraphy count: 1 gives the single-stratigraphy sentence,
        ' while any other value, including 0, takes the `Else` text (for 3: "divisa in 3
        ' differenti stratigrafie").
        If PL3_str_numStg = 1 Then
            paragr = New MideVan.RelEParagrafo(rl)
            paragr.Inserisci("L'intera è caratterizzata da un' unica stratigrafia, come di seguito riportato :")
        Else
            paragr = New MideVan.RelEParagrafo(rl)
            paragr.Inserisci("L'intera area è stata divisa in " & PL3_str_numStg & " differenti stratigrafie, come di seguito riportato :")
        End If
            paragr = New MideVan.RelEParagrafo(rl)
        paragr.Inserisci("")
        ' `GetTempFileName` creates a new empty file and returns its path.
        ' `SalvaImmaginePiantaStratigr` must write the picture there before the image element is
        ' built from the same path.
        ImmPlanim = IO.Path.GetTempFileName
        SalvaImmaginePiantaStratigr(ImmPlanim)
            ' The image is declared as jpeg. The same two values from `g_dp.ParGlo(1)` size every
            ' image in this routine.
            Immagine = New MideVan.RelEImmagine(ImmPlanim, MideVan.RelImmagine.RelImgFormato.jpeg, MideVan.RelStileImm.RelDimImmagine.Massime, g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), rl)
            Immagine.DidInserisci("Figura " & num_csf & ".1: Distribuzione stratigrafie in pianta.")
            paragr = New MideVan.RelEParagrafo(rl)
        paragr.Inserisci("")

            titolo = New MideVan.RelETitolo(" - Elenco stratigrafie con caratteristiche geometriche.", 3, rl)
            paragr = New MideVan.RelEParagrafo(rl)
        paragr.Inserisci("")

        paragr = New MideVan.RelEParagrafo(rl)
        paragr.Inserisci("")
        Dim stratigra As String

        ' One section per stratigraphy index `ii`. First, the 1-based numbers of the points whose
        ' `PL1_puntat_stra` equals `ii` are gathered. For example, with 4 points and
        ' `PL1_puntat_stra = {0,1,0,0}`, `ii = 0` gives "1, 3, 4" with `jj = 3`, and `ii = 1`
        ' gives "2".
        For ii = 0 To PL3_str_numStg - 1
            jj = 0
            stratigra = ""
            For kk = 0 To PL1_n_plinti - 1
                If PL1_puntat_stra(kk) = ii Then
                    If stratigra.Length > 0 Then
                        stratigra = stratigra & ", "
                    End If
                    stratigra = stratigra & CStr(kk + 1)
                    jj = jj + 1
                End If
            Next
            ' A stratigraphy that no point uses is skipped completely: no heading, image, table or
            ' test line is produced for it.
            If stratigra = "" Then GoTo ProxCicloStra
            ' When every point uses this stratigraphy, the number list is replaced by " Tutti" for
            ' the line printed further down.
            If jj = PL1_n_plinti Then stratigra = " Tutti"

            paragr = New MideVan.RelEParagrafo(rl)
            testo = New MideVan.RelTesto("- Stratigrafia " & (ii + 1) & " :")
            testo.StileCrea()
            ' The heading takes this stratigraphy's own colour from `PL3_str_colore(ii)` and is
            ' bold.
            testo.Stile.CarColore = PL3_str_colore(ii)
            testo.Stile.Grassetto = True
            paragr.Inserisci(testo)

            ImmPlanim = IO.Path.GetTempFileName
            ' Picture of stratigraphy `ii`, written to its own temporary file.
            SalvaImmagineStratigrafia(ImmPlanim, ii)
            Immagine = New MideVan.RelEImmagine(ImmPlanim, MideVan.RelImmagine.RelImgFormato.jpeg, MideVan.RelStileImm.RelDimImmagine.Massime, g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), rl)
            Immagine.DidInserisci("- Stratigrafia " & (ii + 1) & " :")
            paragr = New MideVan.RelEParagrafo(rl)
            paragr.Inserisci("")

            ' Four-column table. Two gray, centered header rows (labels, then units/sub-labels)
            ' come first, then one row per layer, then two footer rows. The first header row turns
            ' `RigaInf` off and the second turns `RigaSup` off.
            tabel = New MideVan.RelETabella(rl)
            riga = New MideVan.RelTabRiga(tabel)

            cell = New MideVan.RelTabCella(riga)
            cell.Inserisci("ind.", stile_1)
            cell.StileCrea()
            cell.Stile.RigaInf = False
            cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cell.Stile.SfoColore = System.Drawing.Color.LightGray
            cell = New MideVan.RelTabCella(riga)
            cell.Inserisci("quota iniziale", stile_1)
            cell.StileCrea()
            cell.Stile.RigaInf = False
            cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cell.Stile.SfoColore = System.Drawing.Color.LightGray
            cell = New MideVan.RelTabCella(riga)
            cell.Inserisci("descrizione", stile_1)
            cell.StileCrea()
            cell.Stile.RigaInf = False
            cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cell.Stile.SfoColore = System.Drawing.Color.LightGray
            cell = New MideVan.RelTabCella(riga)
            cell.Inserisci("tipo terreno", stile_1)
            cell.StileCrea()
            cell.Stile.RigaInf = False
            cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cell.Stile.SfoColore = System.Drawing.Color.LightGray


            riga = New MideVan.RelTabRiga(tabel)

            cell = New MideVan.RelTabCella(riga)
            cell.Inserisci("strato", stile_1)
            cell.StileCrea()
            cell.Stile.RigaSup = False
            cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cell.Stile.SfoColore = System.Drawing.Color.LightGray
            cell = New MideVan.RelTabCella(riga)
            cell.Inserisci("[cm]", stl_myTes)
            cell.StileCrea()
            cell.Stile.RigaSup = False
            cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cell.Stile.SfoColore = System.Drawing.Color.LightGray
            cell = New MideVan.RelTabCella(riga)
            cell.Inserisci("strato", stile_1)
            cell.StileCrea()
            cell.Stile.RigaSup = False
            cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cell.Stile.SfoColore = System.Drawing.Color.LightGray
            cell = New MideVan.RelTabCella(riga)
            cell.Inserisci("(coesivo/non coesivo/roccia)", stl_myTes)
            cell.StileCrea()
            cell.Stile.RigaSup = False
            cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            cell.Stile.SfoColore = System.Drawing.Color.LightGray
            ' `PL3_str_punter(jj, ii)` maps layer `jj` of stratigraphy `ii` to a soil index in the
            ' `PL3_tr_` arrays. The soil's name is followed by its type in brackets. A type
            ' outside the three cases leaves the name with only a trailing space.
            For jj = 0 To PL3_str_num(ii) - 1
                unStringa = PL3_tr_nome(PL3_str_punter(jj, ii)) & " "
                Select Case PL3_tr_tipo(PL3_str_punter(jj, ii))
                    Case tipo_terreno.non_coesivo
                        unStringa = unStringa & "(non coesivo)"
                    Case tipo_terreno.coesivo
                        unStringa = unStringa & "(coesivo)"
                    Case tipo_terreno.roccia
                        unStringa = unStringa & "(roccia)"
                End Select
                riga = New MideVan.RelTabRiga(tabel)
                cell = New MideVan.RelTabCella(riga)
                cell.Inserisci("Strato " & (jj + 1).ToString, stile_1)
                cell = New MideVan.RelTabCella(riga)
                ' The layer arrays are indexed as (layer, stratigraphy), the reverse of the test
                ' arrays further down.
                cell.Inserisci(PL3_str_quota(jj, ii).ToString, stile_1)
                cell = New MideVan.RelTabCella(riga)
                cell.Inserisci(PL3_str_nome(jj, ii), stile_1)
                cell = New MideVan.RelTabCella(riga)
                cell.Inserisci(unStringa, stile_1)


            Next
            ' Each footer row holds a single cell spanning all 4 columns, with `RigaInf`,
            ' `RigaDes` and `RigaSin` off. The second footer carries the caption, so the caption
            ' sits under the data rows.
            riga = New MideVan.RelTabRiga(tabel)
            cell = New MideVan.RelTabCella(riga)
            cell.IntervalloColonne = 4
            cell.StileCrea()
            cell.Stile.RigaInf = False
            cell.Stile.RigaDes = False
            cell.Stile.RigaSin = False

            riga = New MideVan.RelTabRiga(tabel)
            cell = New MideVan.RelTabCella(riga)
            cell.IntervalloColonne = 4
            cell.StileCrea()
            cell.Stile.RigaInf = False
            cell.Stile.RigaDes = False
            cell.Stile.RigaSin = False

            cell.Inserisci(" Caratteristiche stratigrafia " & (ii + 1), stl_myTes)

            ' One line for the groundwater: either absence, or the level from
            ' `PL3_str_quotaFalda(ii)` in cm.
            If PL3_str_Falda(ii) = False Then
                paragr = New MideVan.RelEParagrafo(rl)
                paragr.Inserisci("Falda non presente.")
            Else
                paragr = New MideVan.RelEParagrafo(rl)
                paragr.Inserisci("Quota falda = " & PL3_str_quotaFalda(ii) & " cm.")
            End If

            paragr = New MideVan.RelEParagrafo(rl)
            paragr.Inserisci(" ")
            paragr = New MideVan.RelEParagrafo(rl)
            ' Uses the point list (or " Tutti") built at the start of this iteration.
            paragr.Inserisci("Indice dei punti agenti su questa stratigrafia : " & stratigra)
            paragr = New MideVan.RelEParagrafo(rl)
            paragr.Inserisci(" ")

            ' With no SPT and no CPT tests defined at all, the test-association text is left out.
            ' The `GoTo` lands on the label just before `Next`, so the loop carries on with the
            ' next stratigraphy.
            If (PL3_spt_numProve = 0) And (PL3_cpt_numProve = 0) Then
                GoTo ProxCicloStra
            End If

            ' A test is named only when the pointer is non-negative and the type is not `Nessuno`.
            ' The pointer indexes `PL3_spt_nome` or `PL3_cpt_nome` depending on the type. A type
            ' other than SPT or CPT passes this test but prints nothing.
            If (PL3_str_puntpr(ii) >= 0) AndAlso (PL3_str_tipopr(ii) <> tipo_prova.Nessuno) Then

                If PL3_str_tipopr(ii) = tipo_prova.SPT Then
                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("prova associata a questa stratigrafia: prova = SPT; nome  definito = " & PL3_spt_nome(PL3_str_puntpr(ii)) & " .")
                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("  ")
                ElseIf PL3_str_tipopr(ii) = tipo_prova.CPT Then
                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("prova associata a questa stratigrafia: prova = CPT; nome  definito = " & PL3_cpt_nome(PL3_str_puntpr(ii)) & " .")
                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("  ")
                End If
            Else
                paragr = New MideVan.RelEParagrafo(rl)
                paragr.Inserisci("nessuna prova penetrometrica associata")
                paragr = New MideVan.RelEParagrafo(rl)
                paragr.Inserisci("  ")
            End If
' Jump target for the two skips above; it must stay immediately before `Next`.
ProxCicloStra:
        Next

            ' A soil is listed only if it is a layer of at least one stratigraphy that at least
            ' one point uses. This is the same rule that hides unused stratigraphies above, so
            ' soils that appear only in skipped stratigraphies are not described.
            titolo = New MideVan.RelETitolo(" - Caratteristiche dei terreni.", 3, rl)
            paragr = New MideVan.RelEParagrafo(rl)
        paragr.Inserisci("")

        Dim pl As Boolean
        For ii = 0 To PL3_tr_num - 1
            jj = 0
            pl = False
            For kk = 0 To PL3_str_numStg - 1
                ' Counts the points assigned to stratigraphy `kk`. When there are none, `Continue
                ' For` moves to the next `kk` without looking at its layers.
                jj = 0
                For ll = 0 To PL1_n_plinti - 1
                    If PL1_puntat_stra(ll) = kk Then
                        jj = jj + 1
                    End If
                Next
                If jj <= 0 Then Continue For

                ' `jj` is reused here as the layer index. `Exit For` leaves only this inner loop,
                ' and the check after it then leaves the `kk` loop once the soil has been found.
                For jj = 0 To PL3_str_num(kk) - 1
                    If PL3_str_punter(jj, kk) = ii Then
                        pl = True
                        Exit For
                    End If
                Next
                If pl = True Then Exit For
            Next
            ' Example: if soil 2 is layer 1 of stratigraphy 0, and point 3 uses stratigraphy 0,
            ' then soil 2 gets a bold heading followed by its properties.
            If pl = True Then
                unStringa = PL3_tr_nome(ii) & " "
                Select Case PL3_tr_tipo(ii)
                    Case tipo_terreno.non_coesivo
                        unStringa = unStringa & "(non coesivo)"
                    Case tipo_terreno.coesivo
                        unStringa = unStringa & "(coesivo)"
                    Case tipo_terreno.roccia
                        unStringa = unStringa & "(roccia)"
                End Select

                paragr = New MideVan.RelEParagrafo(rl)
                testo = New MideVan.RelTesto("- " & unStringa & " :")
                testo.StileCrea()
                testo.Stile.Grassetto = True
                paragr.Inserisci(testo)

                ' All three types print cohesion, friction angle, dry and saturated unit weight,
                ' shear modulus and Poisson's ratio. `coesivo` adds the undrained shear strength,
                ' and `roccia` adds RQD. Any other type gets only the heading.
                Select Case PL3_tr_tipo(ii)
                    Case tipo_terreno.non_coesivo
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Coesione = " & PL3_tr_coes(ii) & " daN/cmq", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Angolo di attrito = " & PL3_tr_angAttr(ii) & " °", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Peso di volume secco  = " & PL3_tr_pesoVol(ii) & " daN/cmc", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Peso di volume saturo  = " & PL3_tr_pesoVolSat(ii) & " daN/cmc", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Modulo di taglio del terreno  = " & PL3_tr_ModTaglio(ii) & " daN/cmq", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Coeff. di Poisson  = " & PL3_tr_poisson(ii) & " ", stile_1)

                    Case tipo_terreno.coesivo
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Coesione = " & PL3_tr_coes(ii) & " daN/cmq", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Angolo di attrito = " & PL3_tr_angAttr(ii) & " °", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Peso di volume secco  = " & PL3_tr_pesoVol(ii) & " daN/cmc", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Peso di volume saturo  = " & PL3_tr_pesoVolSat(ii) & " daN/cmc", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Resistenza al taglio non drenata  = " & PL3_tr_resTaglio(ii) & " daN/cmq", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Modulo di taglio del terreno  = " & PL3_tr_ModTaglio(ii) & " daN/cmq", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Coeff. di Poisson  = " & PL3_tr_poisson(ii) & " ", stile_1)

                    Case tipo_terreno.roccia
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Coesione = " & PL3_tr_coes(ii) & " daN/cmq", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Angolo di attrito = " & PL3_tr_angAttr(ii) & " °", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" RQD = " & PL3_tr_rqd(ii) & " %", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Peso di volume secco  = " & PL3_tr_pesoVol(ii) & " daN/cmc", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Peso di volume saturo  = " & PL3_tr_pesoVolSat(ii) & " daN/cmc", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Modulo di taglio del terreno  = " & PL3_tr_ModTaglio(ii) & " daN/cmq", stile_1)
                        paragr = New MideVan.RelEParagrafo(rl)
                        paragr.Inserisci(" Coeff. di Poisson  = " & PL3_tr_poisson(ii) & " ", stile_1)


                End Select
                ' Spacer after each listed soil's block.
                paragr = New MideVan.RelEParagrafo(rl)
                paragr.Inserisci(" ")

            End If
        Next
    End If


    ' The test section needs both `rel_cb_6` and at least one defined test. SPT and CPT each get
    ' their own subsection only when their count is above zero.
    If (rel_cb_6) Then
        If (PL3_spt_numProve > 0) Or (PL3_cpt_numProve > 0) Then
            titolo = New MideVan.RelETitolo(" - Prove SPT e CPT definite.", 2, rl)
            paragr = New MideVan.RelEParagrafo(rl)
            paragr.Inserisci("")
            If (PL3_spt_numProve > 0) Then
                titolo = New MideVan.RelETitolo(" - Prove SPT.", 3, rl)
                ' For each SPT test: bold heading, picture from `SalvaImmagineSPT`, then a
                ' three-column table of reading number, depth in cm and blow count.
                For ii = 0 To PL3_spt_numProve - 1
                    paragr = New MideVan.RelEParagrafo(rl)
                    testo = New MideVan.RelTesto("- " & PL3_spt_nome(ii) & " :")
                    testo.StileCrea()
                    testo.Stile.Grassetto = True
                    paragr.Inserisci(testo)
                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("")

                    ' New temporary file for each test picture, filled before the image element
                    ' reads it.
                    ImmPlanim = IO.Path.GetTempFileName
                    SalvaImmagineSPT(ImmPlanim, ii)
                    Immagine = New MideVan.RelEImmagine(ImmPlanim, MideVan.RelImmagine.RelImgFormato.jpeg, MideVan.RelStileImm.RelDimImmagine.Massime, g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), rl)
                    Immagine.DidInserisci(PL3_spt_nome(ii))
                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("")

                    tabel = New MideVan.RelETabella(rl)
                    riga = New MideVan.RelTabRiga(tabel)

                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("  ", stile_1)
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("quota", stile_1)
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("Nspt", stile_1)
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray

                    riga = New MideVan.RelTabRiga(tabel)
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("  ", stl_myTes)
                    cell.StileCrea()
                    cell.Stile.RigaSup = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("[cm]", stl_myTes)
                    cell.StileCrea()
                    cell.Stile.RigaSup = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("(n° colpi)", stl_myTes)
                    cell.StileCrea()
                    cell.Stile.RigaSup = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray


                    ' `PL3_spt_numSpt(ii)` readings. The test arrays are indexed as (test,
                    ' reading), so `PL3_spt_quota(ii, jj)` is reading `jj` of test `ii`.
                    For jj = 0 To PL3_spt_numSpt(ii) - 1
                        riga = New MideVan.RelTabRiga(tabel)
                        cell = New MideVan.RelTabCella(riga)
                        ' The first column numbers the readings from 1.
                        cell.Inserisci("" & (jj + 1).ToString, stile_1)
                        cell = New MideVan.RelTabCella(riga)
                        cell.Inserisci(PL3_spt_quota(ii, jj).ToString, stile_1)
                        cell = New MideVan.RelTabCella(riga)
                        cell.Inserisci(PL3_spt_Nspt(ii, jj).ToString, stile_1)

                    Next
                    ' The footer cells span 3 columns to match this three-column table. Changing
                    ' the column count means changing this span as well.
                    riga = New MideVan.RelTabRiga(tabel)
                    cell = New MideVan.RelTabCella(riga)
                    cell.IntervalloColonne = 3
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.RigaDes = False
                    cell.Stile.RigaSin = False

                    riga = New MideVan.RelTabRiga(tabel)
                    cell = New MideVan.RelTabCella(riga)
                    cell.IntervalloColonne = 3
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.RigaDes = False
                    cell.Stile.RigaSin = False

                    ' The caption goes in the second footer row, which spans the full width.
                    cell.Inserisci("- prova SPT : " & PL3_spt_nome(ii), stl_myTes)

                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("  ")
                Next
            End If


            ' The CPT subsection mirrors the SPT one, but with four columns: depth in cm, then
            ' `qc` and `fs` in daN/cmq.
            If (PL3_cpt_numProve > 0) Then
                titolo = New MideVan.RelETitolo(" - Prove CPT.", 3, rl)
                For ii = 0 To PL3_cpt_numProve - 1
                    paragr = New MideVan.RelEParagrafo(rl)
                    testo = New MideVan.RelTesto("- " & PL3_cpt_nome(ii) & " :")
                    testo.StileCrea()
                    testo.Stile.Grassetto = True
                    paragr.Inserisci(testo)
                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("")

                    ImmPlanim = IO.Path.GetTempFileName
                    ' Picture of CPT test `ii`, written by `SalvaImmagineCPT` before the image
                    ' element is built from the path.
                    SalvaImmagineCPT(ImmPlanim, ii)
                    Immagine = New MideVan.RelEImmagine(ImmPlanim, MideVan.RelImmagine.RelImgFormato.jpeg, MideVan.RelStileImm.RelDimImmagine.Massime, g_dp.ParGlo(1).ParDouble(0), g_dp.ParGlo(1).ParDouble(1), rl)
                    Immagine.DidInserisci(PL3_cpt_nome(ii))
                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("")

                    tabel = New MideVan.RelETabella(rl)
                    riga = New MideVan.RelTabRiga(tabel)

                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("  ", stile_1)
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("quota", stile_1)
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("qc", stile_1)
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("fs", stile_1)
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray

                    riga = New MideVan.RelTabRiga(tabel)
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("  ", stl_myTes)
                    cell.StileCrea()
                    cell.Stile.RigaSup = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("[cm]", stl_myTes)
                    cell.StileCrea()
                    cell.Stile.RigaSup = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("[daN/cmq]", stl_myTes)
                    cell.StileCrea()
                    cell.Stile.RigaSup = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray
                    cell = New MideVan.RelTabCella(riga)
                    cell.Inserisci("[daN/cmq]", stl_myTes)
                    cell.StileCrea()
                    cell.Stile.RigaSup = False
                    cell.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                    cell.Stile.SfoColore = System.Drawing.Color.LightGray


                    ' `PL3_cpt_numCpt(ii)` readings, indexed (test, reading) like the SPT arrays.
                    For jj = 0 To PL3_cpt_numCpt(ii) - 1
                        riga = New MideVan.RelTabRiga(tabel)
                        cell = New MideVan.RelTabCella(riga)
                        cell.Inserisci("" & (jj + 1).ToString, stile_1)
                        cell = New MideVan.RelTabCella(riga)
                        cell.Inserisci(PL3_cpt_quota(ii, jj).ToString, stile_1)
                        cell = New MideVan.RelTabCella(riga)
                        cell.Inserisci(PL3_cpt_qc(ii, jj).ToString, stile_1)
                        cell = New MideVan.RelTabCella(riga)
                        cell.Inserisci(PL3_cpt_fs(ii, jj).ToString, stile_1)

                    Next
                    riga = New MideVan.RelTabRiga(tabel)
                    cell = New MideVan.RelTabCella(riga)
                    ' Four-column span to match the CPT table, not the 3 used for SPT.
                    cell.IntervalloColonne = 4
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.RigaDes = False
                    cell.Stile.RigaSin = False

                    riga = New MideVan.RelTabRiga(tabel)
                    cell = New MideVan.RelTabCella(riga)
                    cell.IntervalloColonne = 4
                    cell.StileCrea()
                    cell.Stile.RigaInf = False
                    cell.Stile.RigaDes = False
                    cell.Stile.RigaSin = False

                    ' Caption row for this CPT test, followed by a spacer paragraph before the
                    ' next test.
                    cell.Inserisci("- prova CPT : " & PL3_cpt_nome(ii), stl_myTes)

                    paragr = New MideVan.RelEParagrafo(rl)
                    paragr.Inserisci("  ")
                Next
            End If
        End If
    End If
End Sub

End Module

' Produces chapter 6 of the footing calculation report. For every load case it writes a block of
' header lines followed by a table of N, Mx, My, Tx and Ty, with one row for each footing and
' sextet pair. If the infill-load flag is set, it adds a section with one row of loads per
' footing. It then adds a red warning that lists unstable footings and, when AnalisiStrOK is set,
' a section describing the calculation options. All data comes from module-level PL* arrays and
' flags, which this code only reads and never writes.
Imports System.Math

Imports IS_MideVanBase.Comune

Partial Module ModuloRelazione

#Region "Relazione di Calcolo Plinto : Paragrafo 6"


    ''' <summary>
    ''' Each report element is created by passing rl to its constructor, and nothing else attaches
    ''' it, so the order of constructor calls here is the order in which the elements are built.
    ''' Moving a block moves its output. The paragraph, table, row and cell variables are reused for
    ''' every element and are overwritten as soon as the next one is created.
    ''' </summary>
    Public Sub Capitolo_6(ByVal rl As MideVan.RelRelazione)

        Dim i As Integer
        Dim j As Integer

        Dim NumeroCap As Integer = 0

        Dim sic As Integer

        Dim Paragrafo As MideVan.RelEParagrafo

        Dim stile As MideVan.RelStileTes

        ' Definizione di stili di Testo
        Dim tab_StiTes_tab As New MideVan.RelStileTes

        Dim tabella As MideVan.RelETabella
        Dim cella As MideVan.RelTabCella
        Dim testo As MideVan.RelTesto
        Dim titolo As MideVan.RelETitolo
        Dim riga As MideVan.RelTabRiga

        ' The character height of 8 is used only for the unit cells and table captions. The plain
        ' stile object keeps its default settings and is used for header labels and numeric
        ' values.
        tab_StiTes_tab.CarAltezza = 8

        stile = New MideVan.RelStileTes

        Dim tab_StiTes_tab_rosso As New MideVan.RelStileTes
        tab_StiTes_tab_rosso.CarColore = Color.Red
        Dim tab_StiTes_tab_verde As New MideVan.RelStileTes
        tab_StiTes_tab_verde.CarColore = Color.Green

        Dim uni As MideVan.UMisConvenzioni

        ' opzioni di default
        uni = MideVan.UMisConvenzioni.Predefinito

        Dim un As MideVan.UMis.OpzTesto

        un = MideVan.UMis.OpzTesto.Predefinito

        ' 6 - Casi di carico 
        ' --------------------------------------------------------------------------------------------

        titolo = New MideVan.RelETitolo(" - Casi di carico.", 1, rl)
        NumeroCap += 1

        ' Each pair of paragraphs holding a single space serves as vertical spacing; the same
        ' pattern recurs before every section.
        Paragrafo = New MideVan.RelEParagrafo(rl)
        Paragrafo.Inserisci(" ")
        Paragrafo = New MideVan.RelEParagrafo(rl)
        Paragrafo.Inserisci(" ")

        ' The loop runs over load cases sic = 0 to PL2_cascar_num - 1 and prints each as sic + 1,
        ' so sic = 0 appears as "Caso 1". If PL2_cascar_num is 0, no case blocks are written, but
        ' the infill, warning and options sections still run.
        For sic = 0 To PL2_cascar_num - 1

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci("- Caso " & CStr(sic + 1) & " : ")

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci("Nome : " & PL2_cascar_nome(sic))

            Paragrafo = New MideVan.RelEParagrafo(rl)
            ' ToString on the type value gives the enum member's name, so an SLU case prints its
            ' type as "SLU".
            Paragrafo.Inserisci("Descr. : " & PL2_cascar_desc(sic).ToString)

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci("Tipo : " & PL2_cascar_tipo(sic).ToString)

            ' This paragraph is created for every case, but text is added only for SLU cases, so
            ' other case types leave an empty paragraph at this point.
            Paragrafo = New MideVan.RelEParagrafo(rl)
            If PL2_cascar_tipo(sic) = tipo_cas.SLU Then
                Paragrafo.Inserisci("coeff. moltiplicatore peso proprio Plinti, Magrone, Rinterro = " & PL2_coeffMolt(sic).ToString)
            End If

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci("")

            ' The per-case table has seven columns: point, sextet, N, Mx, My, Tx, Ty. Its first
            ' two rows form the header, with labels in the first row and "maglia" plus units in
            ' the second.
            tabella = New MideVan.RelETabella(rl)

            riga = New MideVan.RelTabRiga(tabella)

            ' Each header cell calls StileCrea before any of its Stile properties are set. The
            ' first header row clears RigaInf and the second clears RigaSup, which joins the two
            ' rows into one grey header band. Data cells never call StileCrea and keep the default
            ' cell style.
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("punto", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("sestetto", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("N", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("Mx", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("My", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("Tx", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("Ty", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("maglia", stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            ' This empty cell sits under "sestetto" so that the second header row also has seven
            ' cells, keeping the unit labels aligned with N, Mx, My, Tx and Ty.
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("", stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            ' Unit labels use the smaller tab_StiTes_tab style rather than stile, so they print at
            ' character height 8.
            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN*cm]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN*cm]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            ' Rows are ordered by footing first, then by sextet. The value arrays are indexed
            ' (case, sextet, footing), that is (sic, j, i). Since PL2_cascar_numQuint is read per
            ' case, tables for different cases can have different lengths. Example: 3 footings and
            ' 2 sextets give 6 rows, labelled 1-1, 1-2, 2-1, 2-2, 3-1, 3-2.
            For i = 0 To PL1_n_plinti - 1
                For j = 0 To PL2_cascar_numQuint(sic) - 1

                    riga = New MideVan.RelTabRiga(tabella)

                    cella = New MideVan.RelTabCella(riga)
                    ' Footing and sextet numbers are shown 1-based, matching the case numbering.
                    cella.Inserisci("" & (i + 1).ToString, stile)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci("" & (j + 1).ToString, stile)
                    cella = New MideVan.RelTabCella(riga)
                    ' The "{0:0}" format prints the value rounded to a whole number with no
                    ' decimals or group separators. For example, 1234.6 prints as "1235" and -12.4
                    ' prints as "-12".
                    cella.Inserisci(String.Format("{0:0}", PL2_cascar_N(sic, j, i)), stile)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(String.Format("{0:0}", PL2_cascar_Mx(sic, j, i)), stile)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(String.Format("{0:0}", PL2_cascar_My(sic, j, i)), stile)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(String.Format("{0:0}", PL2_cascar_Tx(sic, j, i)), stile)
                    cella = New MideVan.RelTabCella(riga)
                    cella.Inserisci(String.Format("{0:0}", PL2_cascar_Ty(sic, j, i)), stile)

                Next
            Next

            ' This row is a borderless spacer whose single cell spans all seven columns. The next
            ' row has the same shape and carries the caption. If a column is added to the table,
            ' IntervalloColonne must change with it.
            riga = New MideVan.RelTabRiga(tabella)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 7
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False

            riga = New MideVan.RelTabRiga(tabella)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 7
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False

            ' The caption goes into the cell of the second spanning row, because cella still
            ' refers to that cell once its style has been set.
            cella.Inserisci(" Casi di carico a sestetti.", tab_StiTes_tab)

        Next

        '-- aggiunta paragrafo carico supplem. tamporaure
        If PL2_cascar_tamp_usa Then

            titolo = New MideVan.RelETitolo(" - Carico Tamponature.", 2, rl)

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci(" ")
            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci(" ")

            Paragrafo = New MideVan.RelEParagrafo(rl)
            ' This sentence is fixed text. The only values it depends on are the SLU coefficients
            ' listed just below.
            Paragrafo.Inserisci("Tutti i casi di carico sono stati aumentati del carico supplementare di tamponature, aumentato del coeff.PP di ogni singolo caso di carico, per eseguire l'analisi della fondazione.")

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci("Nome : Carico supplementare di tamponature ")

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci("Descr. : " & PL2_cascar_tamp_desc)

            ' Only SLU cases get a coefficient line, numbered sic + 1 so that they match the "Caso
            ' n" labels used earlier in the chapter.
            For sic = 0 To PL2_cascar_num - 1
                If PL2_cascar_tipo(sic) = tipo_cas.SLU Then
                    Paragrafo = New MideVan.RelEParagrafo(rl)
                    Paragrafo.Inserisci("Caso " & CStr(sic + 1) & " : coeff. moltiplicatore peso proprio Plinti, Magrone, Rinterro = " & PL2_coeffMolt(sic).ToString)
                End If
            Next

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci("")

            ' This table has six columns with no sextet column, because the infill arrays are
            ' indexed by footing only. Otherwise it repeats the two-row header layout of the
            ' per-case tables.
            tabella = New MideVan.RelETabella(rl)

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("punto", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("N", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("Mx", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("My", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("Tx", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("Ty", stile)
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("maglia", stile)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN*cm]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN*cm]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            cella = New MideVan.RelTabCella(riga)
            cella.Inserisci("[daN]", tab_StiTes_tab)
            cella.StileCrea()
            cella.Stile.RigaSup = False
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            cella.Stile.SfoColore = Color.LightGray

            ' This loop writes one row per footing, using the same whole-number formatting as the
            ' per-case tables.
            For i = 0 To PL1_n_plinti - 1

                riga = New MideVan.RelTabRiga(tabella)

                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci("" & (i + 1).ToString, stile)
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci(String.Format("{0:0}", PL2_cascar_tamp_N(i)), stile)
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci(String.Format("{0:0}", PL2_cascar_tamp_Mx(i)), stile)
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci(String.Format("{0:0}", PL2_cascar_tamp_My(i)), stile)
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci(String.Format("{0:0}", PL2_cascar_tamp_Tx(i)), stile)
                cella = New MideVan.RelTabCella(riga)
                cella.Inserisci(String.Format("{0:0}", PL2_cascar_tamp_Ty(i)), stile)

            Next


            ' The spacer and caption rows span six columns to match this table. This value must be
            ' kept in step with the table's column count, just as 7 is for the per-case tables.
            riga = New MideVan.RelTabRiga(tabella)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 6
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False

            riga = New MideVan.RelTabRiga(tabella)
            cella = New MideVan.RelTabCella(riga)
            cella.IntervalloColonne = 6
            cella.StileCrea()
            cella.Stile.RigaInf = False
            cella.Stile.RigaDes = False
            cella.Stile.RigaSin = False

            cella.Inserisci(" Carichi di tamponature.", tab_StiTes_tab)

        End If


        ' paragrafo segnalazione casi instabili:
        Dim cont_ins As Integer = 0

        ' Instability is counted only when AnalisiStrOK is set. If it is not set, PL9_ver is never
        ' read here, cont_ins stays 0 and the warning block below is skipped.
        If AnalisiStrOK Then
            For i = 0 To PL1_n_plinti - 1
                If Not PL9_ver(i).con_pl_stab Then
                    cont_ins += 1
                End If
            Next
        End If

        If cont_ins > 0 Then

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci(" ")
            Paragrafo = New MideVan.RelEParagrafo(rl)
            ' The red bold styling is created on this text object alone, so only the warning text
            ' is highlighted and the paragraph's other content is unaffected.
            testo = New MideVan.RelTesto("Attenzione, presenza di PLINTI INSTABILI :")
            testo.StileCrea()
            testo.Stile.CarColore = Color.Red
            testo.Stile.Grassetto = True
            Paragrafo.Inserisci(testo)

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci(" ")

            ' This second pass over the footings repeats the stability test so that each unstable
            ' footing gets its own line. Each line is NomePuntoMaglia(i) followed by the two
            ' PL9_ver indices, shown 1-based. For example, pm_instab_ic = 2 and pm_instab_is = 0
            ' give " caso 3-1".
            For i = 0 To PL1_n_plinti - 1
                If Not PL9_ver(i).con_pl_stab Then
                    Paragrafo = New MideVan.RelEParagrafo(rl)
                    Dim strfin As String
                    strfin = NomePuntoMaglia(i) & String.Format(" caso {0}-{1}", PL9_ver(i).pm_instab_ic + 1, PL9_ver(i).pm_instab_is + 1)
                    Paragrafo.Inserisci(strfin)
                End If
            Next

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci(" ")
            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci("(Si consiglia di correggere l'instabilità e di rieseguire l'analisi).")

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci(" ")

        End If



        ' The options section, including the punching note, is written only when AnalisiStrOK is
        ' set.
        If AnalisiStrOK Then
            ' 6.1 Opzioni di Calcolo
            ' --------------------------------------------------------------
            titolo = New MideVan.RelETitolo(" - Opzioni di Calcolo.", 2, rl)

            Paragrafo = New MideVan.RelEParagrafo(rl)
            Paragrafo.Inserisci(" ")
            ' If any of these seven flags is set, a heading line is written with one line per
            ' active option. Otherwise only the single "non si è tenuto conto" sentence appears.
            ' PL11_ConsideraPPbicchierePieno, PL11_CapPort_verDren and PL11_CapPort_verNonDren are
            ' read only inside their parent flags.
            If PL11_CapPort_verForzate Or PL11_ConsideraPPcls Or PL11_ConsideraPPmagr Or PL11_ConsideraPPreinterro Or _
                PL11_ConsideraTerLatCport Or PL11_ConsideraPPbicchiere Or PL11_GerFon Then

                Paragrafo = New MideVan.RelEParagrafo(rl)
                Paragrafo.Inserisci(" ")

                Paragrafo = New MideVan.RelEParagrafo(rl)
                Paragrafo.Inserisci("Nell'eseguire le Verifiche si è voluto tener conto dei seguenti Pesi Propri/Opzioni:")
                If PL11_ConsideraPPcls Then
                    Paragrafo = New MideVan.RelEParagrafo(rl)
                    Paragrafo.Inserisci("- peso proprio Plinto")
                End If
                If PL11_ConsideraPPmagr Then
                    Paragrafo = New MideVan.RelEParagrafo(rl)
                    Paragrafo.Inserisci("- peso proprio Super Magrone")
                End If
                If PL11_ConsideraPPreinterro Then
                    Paragrafo = New MideVan.RelEParagrafo(rl)
                    ' ToString without a format follows the current culture, so the decimal
                    ' separator in the unit weight depends on where the report is generated.
                    Paragrafo.Inserisci("- peso Terreno sopra plinto per Ribaltamento (peso di volume : " & PL11_ConsideraPPreinterro_gd.ToString & " daN/cmc)")
                End If
                If PL11_ConsideraTerLatCport Then
                    Paragrafo = New MideVan.RelEParagrafo(rl)
                    Paragrafo.Inserisci("- infossamento laterale per calcolo Capacità Portante ")
                End If
                If PL11_ConsideraPPbicchiere Then
                    Paragrafo = New MideVan.RelEParagrafo(rl)
                    Paragrafo.Inserisci("- peso proprio Bicchiere ")
                    ' Calling Inserisci again on the same paragraph adds the suffix to that
                    ' paragraph rather than starting a new one.
                    If PL11_ConsideraPPbicchierePieno Then
                        Paragrafo.Inserisci(" (considerato vuoto per pieno)")
                    End If
                End If
                If PL11_GerFon Then
                    Paragrafo = New MideVan.RelEParagrafo(rl)
                    Paragrafo.Inserisci("- limita la deformazione del cls al campo elastico per le combinazioni sismiche [casi SISMICI] ")
                End If
                ' The drained and undrained words are appended to the same line. If neither
                ' sub-flag is set, the line ends after the colon. If both are set, the line reads
                ' "Drenate  Non Drenate ".
                If PL11_CapPort_verForzate Then
                    Paragrafo = New MideVan.RelEParagrafo(rl)
                    Paragrafo.Inserisci("- è stato scelto di forzare il calcolo di capacità portante in condizioni: ")
                    If PL11_CapPort_verDren Then
                        Paragrafo.Inserisci("Drenate ")
                    End If
                    If PL11_CapPort_verNonDren Then
                        Paragrafo.Inserisci(" Non Drenate ")
                    End If
                End If

                Paragrafo = New MideVan.RelEParagrafo(rl)
                Paragrafo.Inserisci(" ")

            Else
                Paragrafo = New MideVan.RelEParagrafo(rl)
                Paragrafo.Inserisci("Nell'eseguire le Verifiche non si è tenuto conto dei pesi propri degli elementi e del reinterro")
            End If


            ' The punching note appears only when PL5_NTC_ok is set. When PL4_NTC_punz_pmc is 1,
            ' the distance is PL4_NTC_punz_p1n in N1 format, one decimal with culture separators,
            ' so 1.5 prints as "1.5" under an English culture. Any other value prints the fixed
            ' "2", giving "... distante 2 d dall'impronta ...".
            If PL5_NTC_ok Then
                Paragrafo = New MideVan.RelEParagrafo(rl)
                Paragrafo.Inserisci("La verifica a punzonamento è stata eseguita facendo riferimento ad un perimetro efficace distante ")
                If PL4_NTC_punz_pmc = 1 Then
                    Paragrafo.Inserisci(String.Format("{0:N1}", PL4_NTC_punz_p1n))
                Else
                    Paragrafo.Inserisci("2")
                End If
                Paragrafo.Inserisci(" d dall'impronta caricata, con d altezza utile del plinto (NTC08 4.1.2.1.3.4).")
            End If

        End If

    End Sub

#End Region

End Module

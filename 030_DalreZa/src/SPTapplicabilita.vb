''' <summary>
''' Shows, in the embedded browser wb_spt, a generated report listing for each soil layer which
''' correlations apply to each parameter. On load, CaricaRelazione calls
''' CreaRelazioneApplicabilitàSPT, which reads shared layer data (gs_nrostr, gs_punret, gs_OCR,
''' gs_quosup and the gs_*fald arrays) and builds a MideVan.RelRelazione of nine tables. That report
''' is then passed to MideVan.App.RelApriWebCtr, which renders it into wb_spt. Navigation is allowed
''' just before rendering and turned off again in DocumentCompleted, so the page stays fixed once
''' shown. Toolbar buttons open page setup and print preview on whatever page is currently rendered.
''' </summary>
Public Class SPTapplicabilita

    ''' <summary>
    ''' Set True only while Load runs CaricaRelazione and back to False afterwards; the shown code
    ''' never reads it.
    ''' </summary>
    Dim b_eventoff As Boolean

    Private Sub SPTapplicabilita_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The flag is raised before the report is built and lowered only after CaricaRelazione
        ' returns, so it covers the whole first render.
        b_eventoff = True

        CaricaRelazione()

        b_eventoff = False

    End Sub

    ''' <summary>
    ''' Runs after each page load finishes, including the one started by CaricaRelazione, and locks
    ''' the browser again.
    ''' </summary>
    Private Sub wb_spt_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wb_spt.DocumentCompleted
        ' With navigation off, links clicked in the rendered report cannot replace it, so the
        ' displayed report stays the one CaricaRelazione loaded.
        wb_spt.AllowNavigation = False
        ' Blocks dropping files onto the control, which would otherwise load the dropped file in
        ' place of the report.
        wb_spt.AllowWebBrowserDrop = False
    End Sub

    ''' <summary>
    ''' Public, so other code can rebuild and redisplay the report after the layer data changes;
    ''' each call builds a fresh RelRelazione from the current global arrays.
    ''' </summary>
    Public Sub CaricaRelazione()

        Dim relRel As MideVan.RelRelazione

        relRel = CreaRelazioneApplicabilitàSPT()

        ' Both flags must be True before RelApriWebCtr loads the page, because DocumentCompleted
        ' turned them off after any earlier render and a browser with navigation disabled would
        ' refuse to load the new report.
        wb_spt.AllowNavigation = True
        wb_spt.AllowWebBrowserDrop = True

        ' Renders the finished report into wb_spt; loading it raises DocumentCompleted, which
        ' locks the browser again.
        MideVan.App.RelApriWebCtr(relRel, Me.wb_spt)

    End Sub

    ''' <summary>
    ''' Opens the browser's page setup dialog for the report currently shown.
    ''' </summary>
    Private Sub tsb_proppag_Click(sender As Object, e As System.EventArgs) Handles tsb_proppag.Click
        wb_spt.ShowPageSetupDialog()
    End Sub

    ''' <summary>
    ''' Opens print preview on the report currently shown; printing goes through the browser, so it
    ''' prints what was last rendered.
    ''' </summary>
    Private Sub tsb_stampa_Click(sender As Object, e As System.EventArgs) Handles tsb_stampa.Click
        wb_spt.ShowPrintPreviewDialog()
    End Sub

    ''' <summary>
    ''' ScalaFontDpi is called after InitializeComponent so that the form passed to it already has
    ''' all of its designer-created controls.
    ''' </summary>
    Sub New()

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub



    ''' <summary>
    ''' Builds nine tables in a fixed order, each separated by an empty paragraph: Dr, friction
    ''' angle, E, G, Cu, M, Eu, Liq and Vs. Every table has a header row, a "N." cell plus a title,
    ''' both in bold in the table's own colour. It then has one row per layer, from 0 to gs_nrostr -
    ''' 1, holding a "Strato n" label and a cell with the correlation names chosen from the layer's
    ''' lithology. With gs_nrostr = 0, each table has only its header row.
    ''' </summary>
    Public Function CreaRelazioneApplicabilitàSPT() As MideVan.RelRelazione


        Dim us As MideVan.UMisConvenzioni
        ' Holds one flag per layer, indexes 0 to gs_nrostr, with all flags False to start. The E
        ' table loop fills it, and the Liq table reads it later, so the E table must be built
        ' before the Liq table.
        Dim a_golp(gs_nrostr) As Boolean
        Dim i_j, i_i As Integer

        Dim retino As Litologia
        Dim mis As MideVan.UMis.OpzTesto

        ' Reused as a text accumulator: it is reset to "" at the start of each layer row in every
        ' table and built by appending names, each conditional name ending in " -" so the next
        ' name follows a separator.
        Dim t_deq As String = ""

        us = MideVan.UMisConvenzioni.Predefinito
        mis = MideVan.UMis.OpzTesto.Predefinito

        Dim rel As MideVan.RelRelazione
        ' Every table, row, cell and paragraph created below is attached to this report through
        ' its constructor argument, so creation order is the order in which they appear in the
        ' output.
        rel = New MideVan.RelRelazione

        Dim paragrafo As MideVan.RelEParagrafo
        Dim tabella As MideVan.RelETabella
        Dim cella As MideVan.RelTabCella
        Dim testo As MideVan.RelTesto
        Dim riga As MideVan.RelTabRiga

        '****************************
        '* Dr - Densità relativa
        '****************************

        tabella = New MideVan.RelETabella(rel)

        ' The first row created in each table is its header row; the rows created inside the loop
        ' follow it.
        riga = New MideVan.RelTabRiga(tabella)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        testo = New MideVan.RelTesto("N.")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        ' Each table uses one ARGB colour for both its header and its "Strato" labels, so changing
        ' a table's colour means editing every FromArgb call in that table.
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 234, 36, 78)
        cella.Inserisci(testo)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
        testo = New MideVan.RelTesto("Dr - Densità relativa")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 234, 36, 78)
        cella.Inserisci(testo)

        'celle

        '*Inserimento dati tabella*
        For i_j = 0 To gs_nrostr - 1

            ' One row per layer, in layer order, so row k + 1 of the table describes layer index
            ' k.
            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            ' Labels are 1-based: layer index 0 is shown as "Strato 1".
            testo = New MideVan.RelTesto("Strato " & CStr((i_j + 1)))
            testo.StileCrea()
            testo.Stile.Grassetto = True
            testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 234, 36, 78)
            cella.Inserisci(testo)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro

            ' t_deq must be cleared here, otherwise the names for the previous layer would carry
            ' over into this cell.
            t_deq = ""

            'Ricavo la litologia del terreno

            retino = RetinoClassificazione2(gs_punret(i_j))

            ' Nine sand and sandy lithologies get two extra names in front of the list; every
            ' other lithology gets only the four names appended below.
            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaMedia Or retino = Litologia.SabbiaGrossa Or retino = Litologia.LimoSabbioso Or _
                retino = Litologia.ArgillaSabbiosa Or retino = Litologia.SabbiaArgillosa Or retino = Litologia.SabbiaConFinePlastico Or _
                retino = Litologia.SabbiaGhiaia Or retino = Litologia.SabbiaLimosa Then
                t_deq &= " Skempton -"
                t_deq &= " Schultze e Mezembach -"
            End If

            ' These four names are appended for every lithology, so a Dr cell is never empty and
            ' needs no "no correlation" fallback.
            t_deq &= " Gibbs e Holts -"
            t_deq &= " Meyerhof -"
            t_deq &= " Bazaraa -"
            t_deq &= " Cubrinowski e Ischiara"
            ' Inserted as plain text, so the names keep the cell's centred alignment and take no
            ' bold or colour style.
            cella.Inserisci(t_deq)

        Next i_j

        ' Every table is followed by an empty paragraph, so consecutive tables are rendered as
        ' separate blocks rather than one merged table.
        paragrafo = New MideVan.RelEParagrafo(rel)
        paragrafo.Inserisci("")        'spazio tra le tabelle

        '* inserimento secondo paragrafo

        tabella = New MideVan.RelETabella(rel)

        riga = New MideVan.RelTabRiga(tabella)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        testo = New MideVan.RelTesto("N.")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 185, 8, 152)
        cella.Inserisci(testo)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
        ' The header title is split into two text runs so that only this one-character run gets
        ' the Greco character type, while the rest of the title keeps the normal font.
        testo = New MideVan.RelTesto("f")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 185, 8, 152)
        testo.Stile.CarTipo = MideVan.RelStileTes.RelCarTipo.Greco
        cella.Inserisci(testo)

        ' Second run of the same header cell; inserting it into the same cella places it right
        ' after the symbol.
        testo = New MideVan.RelTesto(" - Angolo di attrito")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 185, 8, 152)
        cella.Inserisci(testo)

        'celle

        '*Inserimento dati tabella*
        For i_j = 0 To gs_nrostr - 1

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            testo = New MideVan.RelTesto("Strato " & CStr((i_j + 1)))
            testo.StileCrea()
            testo.Stile.Grassetto = True
            testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 185, 8, 152)
            cella.Inserisci(testo)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro

            t_deq = ""

            'Ricavo la litologia del terreno
            retino = RetinoClassificazione2(gs_punret(i_j))

            ' Eleven lithologies, the nine sand types plus Ghiaietto and Ghiaia, get four leading
            ' names. For example, a SabbiaMedia layer matches here and again in the next test, so
            ' its cell starts with those four names and then the one added below.
            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.ArgillaSabbiosa _
                Or retino = Litologia.SabbiaArgillosa Or retino = Litologia.SabbiaMedia Or retino = Litologia.LimoSabbioso _
                Or retino = Litologia.SabbiaLimosa Or retino = Litologia.SabbiaGrossa Or retino = Litologia.Ghiaietto _
                Or retino = Litologia.SabbiaGhiaia Or retino = Litologia.Ghiaia Then

                t_deq &= " Schmertmann 1978 -"
                t_deq &= " Sowers -"
                t_deq &= " Malcev -"
                t_deq &= " Meyerhof -"

            End If

            ' Only three coarser sand types get this extra name; for them it comes after the four
            ' names above and before the fixed tail.
            If retino = Litologia.SabbiaMedia Or retino = Litologia.SabbiaGrossa Or retino = Litologia.SabbiaGhiaia Then
                t_deq &= " Owasaki e Iwasaki -"
            End If

            ' The seven names from here on are appended for every lithology, so this cell is never
            ' empty either.
            t_deq &= " Shioi e Fukuni RBS -"
            t_deq &= " Shioi e Fukuni JNR -"
            t_deq &= " De Mello -"
            t_deq &= " Peck & Hanson -"
            t_deq &= " Mitchell - "
            t_deq &= " Hatanaka e Uchida -"
            t_deq &= " Schmertmann 1975"

            cella.Inserisci(t_deq)

        Next i_j

        paragrafo = New MideVan.RelEParagrafo(rel)
        paragrafo.Inserisci("")        'spazio tra le tabelle

        '****************************
        '* E - Modulo elastico
        '****************************

        tabella = New MideVan.RelETabella(rel)

        riga = New MideVan.RelTabRiga(tabella)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        testo = New MideVan.RelTesto("N.")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 140, 7, 184)
        cella.Inserisci(testo)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
        testo = New MideVan.RelTesto("E - Modulo elastico")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 140, 7, 184)
        cella.Inserisci(testo)


        'celle

        '*Inserimento dati tabella*
        For i_j = 0 To gs_nrostr - 1

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            testo = New MideVan.RelTesto("Strato " & CStr((i_j + 1)))
            testo.StileCrea()
            testo.Stile.Grassetto = True
            testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 140, 7, 184)
            cella.Inserisci(testo)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro

            t_deq = ""

            'Ricavo la litologia del terreno
            retino = RetinoClassificazione2(gs_punret(i_j))

            ' Eighteen lithologies, covering sands, gravels, silts and clays, get this name;
            ' anything else starts without it.
            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaMedia Or retino = Litologia.SabbiaGrossa Or retino = Litologia.LimoSabbioso Or _
               retino = Litologia.ArgillaSabbiosa Or retino = Litologia.SabbiaLimosa Or retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.Ghiaia Or _
               retino = Litologia.Ghiaietto Or retino = Litologia.SabbiaGhiaia Or retino = Litologia.LimoArgilloso Or retino = Litologia.ArgillaAltPl Or _
               retino = Litologia.SabbiaArgillosa Or retino = Litologia.ArgillaBasPl Or retino = Litologia.ArgillaLimosa Or retino = Litologia.ArgillaMarnosa Or _
               retino = Litologia.ArgillaMedPl Or retino = Litologia.Argilliti Then
                t_deq &= " Stroud-"
            End If

            ' Each test in this table is independent, so a lithology can match several of them;
            ' for example, SabbiaFine matches this test, the one before and the one after.
            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaMedia Or retino = Litologia.SabbiaGrossa Or _
               retino = Litologia.SabbiaGhiaia Or retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.Ghiaietto Then
                t_deq &= " Tornaghi -"
            End If

            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.ArgillaSabbiosa Or _
               retino = Litologia.LimoSabbioso Or retino = Litologia.SabbiaArgillosa Or retino = Litologia.SabbiaLimosa Or retino = Litologia.SabbiaMedia _
               Or retino = Litologia.Ghiaietto Or retino = Litologia.SabbiaGrossa Or retino = Litologia.SabbiaGhiaia Then
                t_deq &= " Schmertmann -"
            End If

            ' For the eight sand types, this name depends on the over-consolidation value. With
            ' gs_OCR(i_j) = 1 it is skipped, and with gs_OCR(i_j) = 2 it is added. Ghiaietto and
            ' SabbiaGhiaia get it whatever gs_OCR holds.
            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.ArgillaSabbiosa Or _
                retino = Litologia.LimoSabbioso Or retino = Litologia.SabbiaArgillosa Or retino = Litologia.SabbiaLimosa Or _
                retino = Litologia.SabbiaMedia Or retino = Litologia.SabbiaGrossa Then
                If gs_OCR(i_j) > 1 Then
                    t_deq &= " D'Apollonia -"
                End If
            ElseIf retino = Litologia.Ghiaietto Or retino = Litologia.SabbiaGhiaia Then
                t_deq &= " D'Apollonia -"
            End If

            ' Checks each water-table entry in turn against this layer and stops at the first that
            ' matches. With gs_numfal = 0 the loop does not run and the layer's flag keeps its
            ' initial False.
            For i_i = 0 To gs_numfal - 1    'verifica della corrispondenza tra strato e falda
                ' The flag is cleared before each entry is tested, so it ends True only when the
                ' loop exits early on a match.
                a_golp(i_j) = False
                ' Every layer except the last uses the next layer's gs_quosup as its lower limit.
                ' The last layer has no next entry and uses its own gs_quosup minus gs_hultst
                ' instead.
                If i_j <> gs_nrostr - 1 Then
                    ' A match happens either when the layer's gs_quosup lies at or below gs_ysfald
                    ' and above gs_yifald, or when it lies above gs_ysfald while the limit below
                    ' lies under gs_ysfald. Example: gs_quosup(i_j) = 10, gs_quosup(i_j + 1) = 6,
                    ' gs_ysfald = 8, gs_yifald = 2. Then 10 <= 8 fails, but 10 > 8 with 6 < 8
                    ' passes, so the flag is set.
                    If (gs_quosup(i_j) <= gs_ysfald(i_i) And gs_quosup(i_j) > gs_yifald(i_i)) Or _
                       (gs_quosup(i_j) > gs_ysfald(i_i) And gs_quosup(i_j + 1) < gs_ysfald(i_i)) Then
                        a_golp(i_j) = True
                        Exit For
                    End If
                ElseIf (gs_quosup(i_j) <= gs_ysfald(i_i) And gs_quosup(i_j) > gs_yifald(i_i)) Or _
                       (gs_quosup(i_j) > gs_ysfald(i_i) And gs_quosup(i_j) - gs_hultst < gs_ysfald(i_i)) Then
                    ' Same test as above for the last layer. Example: gs_quosup = 3 and gs_hultst
                    ' = 5 give a lower limit of -2; with gs_ysfald = 1 and gs_yifald = -4, the
                    ' first condition (3 <= 1) fails, but 3 > 1 with -2 < 1 passes, so the flag is
                    ' set.
                    a_golp(i_j) = True
                    Exit For
                End If
            Next i_i

            ' Eight sand types get this name only when the water-table check above set their flag.
            ' SabbiaConFinePlastico is not in that group, so it reaches the ElseIf and always gets
            ' the name.
            If retino = Litologia.SabbiaFine Or retino = Litologia.ArgillaSabbiosa Or retino = Litologia.SabbiaGrossa Or _
                retino = Litologia.SabbiaGhiaia Or retino = Litologia.LimoSabbioso Or retino = Litologia.SabbiaArgillosa Or _
                retino = Litologia.SabbiaLimosa Or retino = Litologia.SabbiaMedia Then
                If a_golp(i_j) Then t_deq &= " Webb -"
            ElseIf retino = Litologia.SabbiaConFinePlastico Then
                t_deq &= " Webb -"
            End If
            ' The last two names are appended for every lithology, so an E cell is never empty.
            t_deq &= " Burland e Burbige -"
            t_deq &= " Jamiolkowski"

            cella.Inserisci(t_deq)

        Next i_j

        paragrafo = New MideVan.RelEParagrafo(rel)
        paragrafo.Inserisci("")        'spazio tra le tabelle

        '****************************
        '* G - Modulo di taglio
        '****************************

        tabella = New MideVan.RelETabella(rel)

        riga = New MideVan.RelTabRiga(tabella)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        testo = New MideVan.RelTesto("N.")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 12, 47, 216)
        cella.Inserisci(testo)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
        testo = New MideVan.RelTesto("G - Modulo di taglio")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 12, 47, 216)
        cella.Inserisci(testo)

        'celle

        '*Inserimento dati tabella*
        For i_j = 0 To gs_nrostr - 1

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            testo = New MideVan.RelTesto("Strato " & CStr((i_j + 1)))
            testo.StileCrea()
            testo.Stile.Grassetto = True
            testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 12, 47, 216)
            cella.Inserisci(testo)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro

            t_deq = ""

            'Ricavo la litologia del terreno
            retino = RetinoClassificazione2(gs_punret(i_j))

            ' The three tests in this table are independent and there is no fixed name. A
            ' lithology outside all three groups, such as any clay type other than
            ' ArgillaSabbiosa, leaves t_deq empty.
            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaMedia Or retino = Litologia.SabbiaGrossa Or retino = Litologia.LimoSabbioso Or _
               retino = Litologia.ArgillaSabbiosa Or retino = Litologia.SabbiaArgillosa Or retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.SabbiaGhiaia Or _
               retino = Litologia.SabbiaLimosa Or retino = Litologia.Ghiaietto Or retino = Litologia.Ghiaia Then
                t_deq &= " Otha e Goto -"
            End If

            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaMedia Or _
               retino = Litologia.SabbiaGrossa Or retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.SabbiaArgillosa Or _
               retino = Litologia.SabbiaLimosa Then
                ' Only six sand types get this second name, on top of the first name for which
                ' they all qualify.
                t_deq &= " Ohsaki e Iwasaki -"
            End If

            ' Nine sand and sandy lithologies get this last name; Ghiaietto and Ghiaia match only
            ' the first test, so their cells end after the first name.
            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaMedia Or retino = Litologia.SabbiaGrossa Or _
                retino = Litologia.LimoSabbioso Or retino = Litologia.ArgillaSabbiosa Or retino = Litologia.SabbiaArgillosa Or _
                retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.SabbiaGhiaia Or retino = Litologia.SabbiaLimosa Then
                t_deq &= " Crespellani e Vannucchi"
            End If

            ' An empty result is shown as a red "Nessuna correlazione disponibile" message rather
            ' than a blank cell. Only the tables that can produce no names (G, Cu, M and Liq) have
            ' this fallback.
            If t_deq = "" Then
                testo = New MideVan.RelTesto("Nessuna correlazione disponibile")
                testo.StileCrea()
                testo.Stile.CarColore = Color.Red
                cella.Inserisci(testo)
            Else
                cella.Inserisci(t_deq)
            End If

        Next i_j

        paragrafo = New MideVan.RelEParagrafo(rel)
        paragrafo.Inserisci("")        'spazio tra le tabelle

        '*Inizio tabella coesione non drenata *
        tabella = New MideVan.RelETabella(rel)

        riga = New MideVan.RelTabRiga(tabella)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        testo = New MideVan.RelTesto("N.")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 20, 103, 130)
        cella.Inserisci(testo)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
        testo = New MideVan.RelTesto("Cu - Coesione non drenata")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 20, 103, 130)
        cella.Inserisci(testo)

        'celle

        '*Inserimento dati tabella*
        For i_j = 0 To gs_nrostr - 1

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            testo = New MideVan.RelTesto("Strato " & CStr((i_j + 1)))
            testo.StileCrea()
            testo.Stile.Grassetto = True
            testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 20, 103, 130)
            cella.Inserisci(testo)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro

            t_deq = ""

            'Ricavo la litologia del terreno
            retino = RetinoClassificazione2(gs_punret(i_j))

            ' In this table every name depends on lithology, and clays decide which names apply.
            ' ArgillaMedPl matches all four lines and gets every name. ArgillaBasPl gets only the
            ' DM7 name. A sand layer gets none and falls through to the red fallback.
            If retino = Litologia.ArgillaMedPl Then t_deq &= " Terzaghi e Peck -"
            ' Any of the three plasticity classes of clay qualifies for this name.
            If retino = Litologia.ArgillaBasPl Or retino = Litologia.ArgillaMedPl Or retino = Litologia.ArgillaAltPl Then t_deq &= " DM7 -"
            ' ArgillaSabbiosa is the only non-pure clay here that can produce a name in this
            ' table, and it matches only this line.
            If retino = Litologia.ArgillaMedPl Or retino = Litologia.ArgillaLimosa Or retino = Litologia.ArgillaSabbiosa Then t_deq &= " Sanglerat -"
            ' The last name has no trailing " -", so when it is present it ends the list cleanly.
            If retino = Litologia.ArgillaMedPl Or retino = Litologia.ArgillaAltPl Then t_deq &= " Shioi e Fukui"

            If t_deq = "" Then
                testo = New MideVan.RelTesto("Nessuna correlazione disponibile")
                testo.StileCrea()
                testo.Stile.CarColore = Color.Red
                cella.Inserisci(testo)
            Else
                cella.Inserisci(t_deq)
            End If

        Next i_j

        paragrafo = New MideVan.RelEParagrafo(rel)
        paragrafo.Inserisci("")        'spazio tra le tabelle

        'fine tabella coesione non drenata*

        '****************************
        '* M - Modulo di deformazione edometrica
        '****************************

        tabella = New MideVan.RelETabella(rel)

        riga = New MideVan.RelTabRiga(tabella)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        testo = New MideVan.RelTesto("N.")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 53, 155, 63)
        cella.Inserisci(testo)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
        testo = New MideVan.RelTesto("M - Modulo di deformazione edometrica")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 53, 155, 63)
        cella.Inserisci(testo)

        'celle

        '*Inserimento dati tabella*
        For i_j = 0 To gs_nrostr - 1

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            testo = New MideVan.RelTesto("Strato " & CStr((i_j + 1)))
            testo.StileCrea()
            testo.Stile.Grassetto = True
            testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 53, 155, 63)
            cella.Inserisci(testo)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro

            t_deq = ""

            'Ricavo la litologia del terreno
            retino = RetinoClassificazione2(gs_punret(i_j))

            ' The same nine sand and sandy lithologies used in the Dr table get both names at
            ' once; every other lithology gets the red fallback.
            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaMedia Or retino = Litologia.SabbiaGrossa Or retino = Litologia.LimoSabbioso Or _
               retino = Litologia.ArgillaSabbiosa Or retino = Litologia.SabbiaArgillosa Or retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.SabbiaGhiaia Or _
               retino = Litologia.SabbiaLimosa Then
                t_deq &= " Farrent -"
                t_deq &= " Menzebach e Malcev"
            End If

            If t_deq = "" Then
                testo = New MideVan.RelTesto("Nessuna correlazione disponibile")
                testo.StileCrea()
                testo.Stile.CarColore = Color.Red
                cella.Inserisci(testo)
            Else
                cella.Inserisci(t_deq)
            End If

        Next i_j

        paragrafo = New MideVan.RelEParagrafo(rel)
        paragrafo.Inserisci("")        'spazio tra le tabelle

        '****************************
        '* Eu - Modulo elastico non drenato
        '****************************

        tabella = New MideVan.RelETabella(rel)

        riga = New MideVan.RelTabRiga(tabella)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        testo = New MideVan.RelTesto("N.")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 144, 200, 35)
        cella.Inserisci(testo)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
        testo = New MideVan.RelTesto("Eu - Modulo elastico non drenato")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 144, 200, 35)
        cella.Inserisci(testo)

        'celle

        '*Inserimento dati tabella*
        For i_j = 0 To gs_nrostr - 1

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            testo = New MideVan.RelTesto("Strato " & CStr((i_j + 1)))
            testo.StileCrea()
            testo.Stile.Grassetto = True
            testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 144, 200, 35)
            cella.Inserisci(testo)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
            ' This table does not look at lithology: every layer shows the same single name, so
            ' neither t_deq nor RetinoClassificazione2 is used in this loop.
            cella.Inserisci(" Stroud")

        Next i_j

        paragrafo = New MideVan.RelEParagrafo(rel)
        paragrafo.Inserisci("")        'spazio tra le tabelle

        '****************************
        '* Liq - Potenziale di liquefazione
        '****************************

        tabella = New MideVan.RelETabella(rel)

        riga = New MideVan.RelTabRiga(tabella)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        testo = New MideVan.RelTesto("N.")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 250, 208, 6)
        cella.Inserisci(testo)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
        testo = New MideVan.RelTesto("Liq - Potenziale di liquefazione")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 250, 208, 6)
        cella.Inserisci(testo)

        'celle

        '*Inserimento dati tabella*
        For i_j = 0 To gs_nrostr - 1

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            testo = New MideVan.RelTesto("Strato " & CStr((i_j + 1)))
            testo.StileCrea()
            testo.Stile.Grassetto = True
            testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 250, 208, 6)
            cella.Inserisci(testo)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro

            t_deq = ""

            'Ricavo la litologia del terreno
            retino = RetinoClassificazione2(gs_punret(i_j))

            ' Names appear only for the nine sand and sandy lithologies, and only when the E table
            ' loop flagged the layer in a_golp. A sand layer without a flag and any non-sand layer
            ' both end with the red fallback message.
            If retino = Litologia.SabbiaFine Or retino = Litologia.SabbiaMedia Or retino = Litologia.SabbiaGrossa Or
                retino = Litologia.LimoSabbioso Or retino = Litologia.ArgillaSabbiosa Or retino = Litologia.SabbiaArgillosa Or
                retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.SabbiaGhiaia Or retino = Litologia.SabbiaLimosa Then
                ' This relies on a_golp having been filled by the water-table check in the E
                ' table. If that loop were removed or moved below this one, every flag would still
                ' be False and every row here would show the fallback.
                If a_golp(i_j) Then
                    t_deq &= " Seed e Idriss -"
                    t_deq &= " Iwasaki e al. -"
                    t_deq &= " Seed e al. -"
                    t_deq &= " Tokimatsu e Yoshimi"
                End If
            End If

            If t_deq = "" Then
                testo = New MideVan.RelTesto("Nessuna correlazione disponibile")
                testo.StileCrea()
                testo.Stile.CarColore = Color.Red
                cella.Inserisci(testo)
            Else
                cella.Inserisci(t_deq)
            End If

        Next i_j

        paragrafo = New MideVan.RelEParagrafo(rel)
        paragrafo.Inserisci("")        'spazio tra le tabelle

        '****************************
        '* Vs - Velocità onde di taglio
        '****************************

        tabella = New MideVan.RelETabella(rel)

        riga = New MideVan.RelTabRiga(tabella)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
        testo = New MideVan.RelTesto("N.")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 245, 150, 13)
        cella.Inserisci(testo)

        cella = New MideVan.RelTabCella(riga)
        cella.StileCrea()
        cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
        testo = New MideVan.RelTesto("Vs - Velocità onde di taglio")
        testo.StileCrea()
        testo.Stile.Grassetto = True
        testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 245, 150, 13)
        cella.Inserisci(testo)

        'celle

        '*Inserimento dati tabella*
        For i_j = 0 To gs_nrostr - 1

            riga = New MideVan.RelTabRiga(tabella)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            testo = New MideVan.RelTesto("Strato " & CStr((i_j + 1)))
            testo.StileCrea()
            testo.Stile.Grassetto = True
            testo.Stile.CarColore = System.Drawing.Color.FromArgb(255, 245, 150, 13)
            cella.Inserisci(testo)

            cella = New MideVan.RelTabCella(riga)
            cella.StileCrea()
            cella.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro

            t_deq = ""

            'Ricavo la litologia del terreno
            retino = RetinoClassificazione2(gs_punret(i_j))

            ' The eighteen lithologies listed, covering sands, gravels, clays and silts, get the
            ' first name; any other classification gets only the fixed name below.
            If retino = Litologia.SabbiaFine Or retino = Litologia.LimoSabbioso Or retino = Litologia.SabbiaArgillosa Or retino = Litologia.SabbiaConFinePlastico Or retino = Litologia.SabbiaLimosa Or retino = Litologia.SabbiaMedia Or _
               retino = Litologia.SabbiaGrossa Or retino = Litologia.SabbiaGhiaia Or retino = Litologia.Ghiaia Or retino = Litologia.Ghiaietto Or retino = Litologia.ArgillaAltPl Or _
               retino = Litologia.ArgillaBasPl Or retino = Litologia.ArgillaLimosa Or retino = Litologia.ArgillaMarnosa Or retino = Litologia.ArgillaMedPl Or _
               retino = Litologia.ArgillaSabbiosa Or retino = Litologia.Argilliti Or retino = Litologia.LimoArgilloso Then
                t_deq &= " Ohta & Goto -"
            End If

            ' Appended for every lithology, so a Vs cell always holds at least this name and needs
            ' no fallback.
            t_deq &= " Yoshida & Motonori"

            ' This is the last table; no spacing paragraph follows it, and the finished report is
            ' returned to CaricaRelazione for rendering.
            cella.Inserisci(t_deq)

        Next i_j

        '*fine creazione tabelle, restituisco rel*       

        Return rel

    End Function


End Class

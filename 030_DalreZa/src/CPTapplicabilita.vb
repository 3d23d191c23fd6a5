' Builds and shows a report stating, for each layer, which published correlations apply to each
' CPT-derived parameter. CreaRelazioneApplicabilitàCPT assembles a RelRelazione of eight tables,
' one per parameter. Each table has a coloured title row and one row per layer, from 0 to
' gs_nrostr - 1. For most tables the row text depends on the lithology that RetinoClassificazione2
' returns for gs_punret(i). CaricaRelazione, called on Load, hands the report to App.RelApriWebCtr
' for display in the wb_cpt browser, and the toolbar buttons open the browser's page setup and
' print preview dialogs.
Imports MideVan

Public Class CPTapplicabilita
    ''' <summary>
    ''' Set to True for the duration of Load and reset to False once the report has been loaded.
    ''' </summary>
    Private b_eventoff As Boolean

    ''' <summary>
    ''' Builds and displays the report as soon as the form loads, with b_eventoff held True around
    ''' the call.
    ''' </summary>
    Private Sub CPTapplicabilita_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        b_eventoff = True
        CaricaRelazione()

        b_eventoff = False
    End Sub
    ''' <summary>
    ''' Once the report has rendered, the browser is locked so that links or dropped files cannot
    ''' replace it. CaricaRelazione must unlock it again before any reload.
    ''' </summary>
    Private Sub wb_cpt_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wb_cpt.DocumentCompleted
        wb_cpt.AllowNavigation = False
        wb_cpt.AllowWebBrowserDrop = False
    End Sub
    ''' <summary>
    ''' Regenerates the whole report from the current global layer data on each call, so it can be
    ''' run again to refresh the view.
    ''' </summary>
    Public Sub CaricaRelazione()
        Dim rel As RelRelazione = CreaRelazioneApplicabilitàCPT()

        ' Navigation must be re-enabled here: after DocumentCompleted has turned it off, the
        ' WebBrowser would refuse to load the new document.
        wb_cpt.AllowNavigation = True
        wb_cpt.AllowWebBrowserDrop = True
        App.RelApriWebCtr(rel, wb_cpt)

    End Sub
    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        wb_cpt.ShowPageSetupDialog()
    End Sub

    ''' <summary>
    ''' Both print actions go through the browser control, so they print the report as it is
    ''' rendered on screen.
    ''' </summary>
    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        wb_cpt.ShowPrintPreviewDialog()
    End Sub
    ''' <summary>
    ''' Reads only the globals gs_nrostr, gs_punret, gs_OCR and gs_punstru. The tables appear in a
    ''' fixed order (Dr, friction angle, E, G, Su, M, OCR, k0), separated by empty paragraphs. Each
    ''' table has two columns: the layer label and the method names joined by ' - '. With gs_nrostr
    ''' = 0, every table keeps only its title row.
    ''' </summary>
    Public Function CreaRelazioneApplicabilitàCPT() As RelRelazione
        Dim app(gs_nrostr) As Boolean
        Dim i As Integer
        Dim tmp As Litologia
        Dim stringa As String = ""
        Dim U As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim opu As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        ' Elements are never added explicitly. Each table, row and cell is constructed with its
        ' parent (report, table or row), and that link is what places it in the returned document.
        Dim rel As New RelRelazione
        Dim tab As New RelETabella(rel)
        Dim rig As New RelTabRiga(tab)
        Dim cel As New RelTabCella(rig)
        ' StileCrea is called before every use of Stile throughout this method. The first cell of
        ' a title row is centred and the second is left-aligned, a layout repeated in every table.
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        Dim tes As New RelTesto("N.")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        ' Each table uses its own colour for both its title row and its layer labels; this colour
        ' is shared by the bold cells of the Dr table.
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 234, 36, 78)
        cel.Inserisci(tes)

        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
        tes = New RelTesto("Dr - Densità relativa")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 234, 36, 78)
        cel.Inserisci(tes)

        ' One row per layer, numbered from 1 in the label: i = 0 gives 'Strato 1'.
        For i = 0 To gs_nrostr - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            tes = New RelTesto("Strato " & (i + 1).ToString)
            tes.StileCrea()
            tes.Stile.Grassetto = True
            tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 234, 36, 78)
            cel.Inserisci(tes)

            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
            stringa = ""
            ' The lithology is recomputed in each table from gs_punret(i) with the same call,
            ' rather than stored once per layer.
            tmp = RetinoClassificazione2(gs_punret(i))
            ' Sand-bearing lithologies get Baldi, and also Harman when gs_OCR(i) equals 1.
            ' Example: SabbiaFine with gs_OCR(i) = 1 yields ' Baldi - Harman - Jamiolkowski -
            ' Schmertmann - Lancellotta', while an ArgillaLimosa layer yields only ' Jamiolkowski
            ' - Schmertmann - Lancellotta'.
            If tmp = Litologia.SabbiaFine Or tmp = Litologia.LimoSabbioso Or tmp = Litologia.SabbiaMedia _
            Or tmp = Litologia.SabbiaGrossa Or tmp = Litologia.ArgillaSabbiosa Or tmp = Litologia.SabbiaArgillosa _
            Or tmp = Litologia.SabbiaConFinePlastico Or tmp = Litologia.SabbiaGhiaia Or tmp = Litologia.SabbiaLimosa Then

                stringa = stringa & " Baldi -"
                If gs_OCR(i) = 1 Then
                    stringa = stringa & " Harman -"
                End If


            End If
            ' These three names are appended for every lithology, so a Dr row is never empty and
            ' needs no fallback message.
            stringa = stringa & " Jamiolkowski -"
            stringa = stringa & " Schmertmann -"
            stringa = stringa & " Lancellotta"
            ' Plain strings are inserted directly into the cell, without a RelTesto, so method
            ' lists take the cell's default text style rather than the bold coloured one.
            cel.Inserisci(stringa)

        Next i
        ' An empty paragraph separates consecutive tables; the same spacer comes before each of
        ' the following tables.
        Dim par As New RelEParagrafo(rel)
        par.Inserisci("")
        tab = New RelETabella(rel)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        tes = New RelTesto("N.")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 185, 8, 152)

        cel.Inserisci(tes)

        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
        tes = New RelTesto("f")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 185, 8, 152)
        ' Only the 'f' symbol is given the Greco character type. The rest of the title is a second
        ' RelTesto appended to the same cell, so the two parts keep separate styles.
        tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco

        cel.Inserisci(tes)
        tes = New RelTesto(" - Angolo di attrito")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 185, 8, 152)

        cel.Inserisci(tes)
        For i = 0 To gs_nrostr - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            tes = New RelTesto("Strato " & (i + 1).ToString)
            tes.StileCrea()
            tes.Stile.Grassetto = True
            tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 185, 8, 152)

            cel.Inserisci(tes)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
            stringa = ""
            tmp = RetinoClassificazione2(gs_punret(i))
            ' Schmertmann covers the sand group plus the gravels (Ghiaietto, Ghiaia), while the
            ' five methods below cover the sand group only. Example: a Ghiaia layer gets '
            ' Schmertmann - Kleven', a SabbiaMedia layer gets all seven names ending with Kleven,
            ' and an ArgillaLimosa layer gets just ' Kleven'.
            If tmp = Litologia.SabbiaFine Or tmp = Litologia.SabbiaConFinePlastico Or _
                tmp = Litologia.ArgillaSabbiosa Or tmp = Litologia.SabbiaArgillosa Or tmp = Litologia.SabbiaMedia Or _
                tmp = Litologia.LimoSabbioso Or tmp = Litologia.SabbiaLimosa Or tmp = Litologia.SabbiaGrossa Or _
                tmp = Litologia.Ghiaietto Or tmp = Litologia.SabbiaGhiaia Or tmp = Litologia.Ghiaia Then
                stringa = stringa & " Schmertmann -"
            End If
            If tmp = Litologia.SabbiaFine Or tmp = Litologia.LimoSabbioso Or tmp = Litologia.SabbiaGrossa Or _
                        tmp = Litologia.SabbiaGhiaia Or tmp = Litologia.SabbiaMedia Or tmp = Litologia.ArgillaSabbiosa Or _
                        tmp = Litologia.SabbiaArgillosa Or tmp = Litologia.SabbiaConFinePlastico Or tmp = Litologia.SabbiaLimosa Then

                stringa = stringa & " Robertson e Campanella -"
                stringa = stringa & " Durgunouglu e Mitchell -"

                stringa = stringa & " Caquot -"
                stringa = stringa & " Koppejan -"
                stringa = stringa & " De Beer -"
            End If
            ' Kleven closes every friction-angle row, so this cell is never empty either.
            stringa = stringa & " Kleven"

            cel.Inserisci(stringa)
        Next i
        par = New RelEParagrafo(rel)
        par.Inserisci("")
        tab = New RelETabella(rel)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        tes = New RelTesto("N.")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 140, 7, 184)

        cel.Inserisci(tes)

        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
        tes = New RelTesto("E - Modulo elastico")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 140, 7, 184)

        cel.Inserisci(tes)

        For i = 0 To gs_nrostr - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            tes = New RelTesto("Strato " & (i + 1).ToString)
            tes.StileCrea()
            tes.Stile.Grassetto = True
            tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 140, 7, 184)

            cel.Inserisci(tes)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
            stringa = ""
            tmp = RetinoClassificazione2(gs_punret(i))
            ' Three independent checks: Jamiolkowski for sands, De Beer for sands and gravels, and
            ' Bowles for sands and clays. Example: ArgillaLimosa matches only the third and gives
            ' ' Bowles - Schmertmann'; Ghiaia matches only the second and gives ' De Beer -
            ' Schmertmann'.
            If tmp = Litologia.SabbiaFine Or tmp = Litologia.SabbiaMedia Or tmp = Litologia.SabbiaGrossa Or tmp = Litologia.LimoSabbioso _
            Or tmp = Litologia.ArgillaSabbiosa Or tmp = Litologia.SabbiaArgillosa Or tmp = Litologia.SabbiaConFinePlastico Or tmp = Litologia.SabbiaGhiaia Or _
                            tmp = Litologia.SabbiaLimosa Then
                stringa = stringa & " Jamiolkowski -"
            End If

            If tmp = Litologia.SabbiaFine Or tmp = Litologia.SabbiaConFinePlastico Or tmp = Litologia.SabbiaArgillosa Or _
                tmp = Litologia.SabbiaMedia Or tmp = Litologia.LimoSabbioso Or tmp = Litologia.SabbiaLimosa Or tmp = Litologia.SabbiaGrossa Or _
                tmp = Litologia.Ghiaietto Or tmp = Litologia.SabbiaGhiaia Or tmp = Litologia.Ghiaia Then
                stringa = stringa & " De Beer -"
            End If
            If tmp = Litologia.SabbiaFine Or tmp = Litologia.SabbiaMedia Or tmp = Litologia.SabbiaGrossa Or tmp = Litologia.SabbiaConFinePlastico _
                Or tmp = Litologia.SabbiaGhiaia Or tmp = Litologia.ArgillaSabbiosa Or tmp = Litologia.SabbiaArgillosa Or tmp = Litologia.LimoSabbioso _
                Or tmp = Litologia.SabbiaLimosa Or tmp = Litologia.ArgillaAltPl Or tmp = Litologia.ArgillaBasPl Or tmp = Litologia.ArgillaMedPl Or tmp = Litologia.Argilliti _
                Or tmp = Litologia.ArgillaMarnosa Or tmp = Litologia.ArgillaLimosa Or tmp = Litologia.ArgillaSabbiosa Or tmp = Litologia.LimoArgilloso Then
                stringa = stringa & " Bowles -"
            End If
            stringa = stringa & " Schmertmann"

            cel.Inserisci(stringa)
        Next i
        par = New RelEParagrafo(rel)
        par.Inserisci("")
        tab = New RelETabella(rel)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        tes = New RelTesto("N.")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 12, 47, 216)

        cel.Inserisci(tes)

        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
        tes = New RelTesto("G - Modulo di taglio")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 12, 47, 216)

        cel.Inserisci(tes)

        ' The shear-modulus rows do not consult the lithology, so every layer lists the same two
        ' methods.
        For i = 0 To gs_nrostr - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            tes = New RelTesto("Strato " & (i + 1).ToString)
            tes.StileCrea()
            tes.Stile.Grassetto = True
            tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 12, 47, 216)

            cel.Inserisci(tes)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
            stringa = ""
            stringa = stringa & " Mayne e Rix -"
            stringa = stringa & " Imai e Tomaichi"

            cel.Inserisci(stringa)
        Next i
        par = New RelEParagrafo(rel)
        par.Inserisci("")
        tab = New RelETabella(rel)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        tes = New RelTesto("N.")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 20, 103, 130)

        cel.Inserisci(tes)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
        tes = New RelTesto("Su - Resistenza non drenata")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 20, 103, 130)

        cel.Inserisci(tes)
        For i = 0 To gs_nrostr - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            tes = New RelTesto("Strato " & (i + 1).ToString)
            tes.StileCrea()
            tes.Stile.Grassetto = True
            tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 20, 103, 130)

            cel.Inserisci(tes)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
            stringa = ""
            tmp = RetinoClassificazione2(gs_punret(i))
            ' Su has no method that applies to every lithology, so a row can end up empty.
            ' Example: Limo matches only the second check and gives ' Raccomandazioni AGI -' with
            ' its trailing dash, ArgillaMedPl matches both checks and gets three names, and
            ' SabbiaFine matches neither.
            If tmp = Litologia.ArgillaAltPl Or tmp = Litologia.ArgillaBasPl Or tmp = Litologia.ArgillaMedPl Or tmp = Litologia.Argilliti _
            Or tmp = Litologia.ArgillaMarnosa Or tmp = Litologia.ArgillaLimosa Or tmp = Litologia.ArgillaSabbiosa Or tmp = Litologia.LimoArgilloso Or _
            tmp = Litologia.SabbiaArgillosa Then
                stringa = stringa & " Levadoux e Baligh -"
                stringa = stringa & " Lumne e Eide -"
            End If
            If tmp = Litologia.ArgillaAltPl Or tmp = Litologia.ArgillaBasPl Or tmp = Litologia.ArgillaMedPl Or tmp = Litologia.Argilliti _
                Or tmp = Litologia.ArgillaMarnosa Or tmp = Litologia.ArgillaLimosa Or tmp = Litologia.ArgillaSabbiosa Or tmp = Litologia.LimoArgilloso Or tmp = Litologia.SabbiaArgillosa Or _
                tmp = Litologia.Limo Then

                stringa = stringa & " Raccomandazioni AGI -"

            End If
            ' An empty list is replaced by a red 'Nessuna correlazione disponibile' text, so the
            ' cell never appears blank.
            If stringa = "" Then
                tes = New RelTesto("Nessuna correlazione disponibile")
                tes.StileCrea()
                tes.Stile.CarColore = Drawing.Color.Red
                cel.Inserisci(tes)
            Else
                cel.Inserisci(stringa)

            End If
        Next i
        par = New RelEParagrafo(rel)
        par.Inserisci("")
        tab = New RelETabella(rel)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        tes = New RelTesto("N.")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 53, 155, 63)

        cel.Inserisci(tes)

        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
        tes = New RelTesto("M - Modulo di deformazione edometrica")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 53, 155, 63)

        cel.Inserisci(tes)

        For i = 0 To gs_nrostr - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            tes = New RelTesto("Strato " & (i + 1).ToString)
            tes.StileCrea()
            tes.Stile.Grassetto = True
            tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 53, 155, 63)

            cel.Inserisci(tes)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
            stringa = ""
            tmp = RetinoClassificazione2(gs_punret(i))

            ' Example: LimoSabbioso and SabbiaLimosa match both checks and read ' Mitchell e
            ' Gardner - Lumne e Christophersen'. Terra gets only Mitchell e Gardner, with a
            ' trailing dash. Ghiaia matches neither and falls through to the red message below.
            If tmp = Litologia.ArgillaBasPl Or tmp = Litologia.Limo Or tmp = Litologia.LimoSabbioso Or tmp = Litologia.SabbiaLimosa Or tmp = Litologia.LimoArgilloso Or tmp = Litologia.ArgillaLimosa Or tmp = Litologia.Terra Then
                stringa = stringa & " Mitchell e Gardner -"
            End If
            If tmp = Litologia.SabbiaFine Or tmp = Litologia.SabbiaMedia Or tmp = Litologia.SabbiaGrossa Or _
    tmp = Litologia.LimoSabbioso Or tmp = Litologia.ArgillaSabbiosa Or tmp = Litologia.SabbiaArgillosa Or tmp = Litologia.SabbiaConFinePlastico Or _
     tmp = Litologia.SabbiaGhiaia Or tmp = Litologia.SabbiaLimosa Then
                stringa = stringa & " Lumne e Christophersen"

            End If
            If stringa = "" Then
                tes = New RelTesto("Nessuna correlazione disponibile")
                tes.StileCrea()
                tes.Stile.CarColore = Drawing.Color.Red
                cel.Inserisci(tes)
            Else
                cel.Inserisci(stringa)

            End If
        Next i
        par = New RelEParagrafo(rel)
        par.Inserisci("")
        tab = New RelETabella(rel)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        tes = New RelTesto("N.")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 144, 200, 35)

        cel.Inserisci(tes)

        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
        tes = New RelTesto("OCR - Grado di sovraconsolidazione")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 144, 200, 35)

        cel.Inserisci(tes)

        For i = 0 To gs_nrostr - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            tes = New RelTesto("Strato " & (i + 1).ToString)
            tes.StileCrea()
            tes.Stile.Grassetto = True
            tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 144, 200, 35)

            cel.Inserisci(tes)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
            ' The OCR entry depends only on the instrument type in gs_punstru, not on the layer,
            ' so every row of this table shows the same result: the method pair for piezoc,
            ' otherwise the red message.
            If gs_punstru = TipoPenetrometroCPT.piezoc Then
                cel.Inserisci(" Sully - Mayne e Holts")
            Else
                tes = New RelTesto("Nessuna correlazione disponibile")
                tes.StileCrea()
                tes.Stile.CarColore = Drawing.Color.Red
                cel.Inserisci(tes)
            End If
        Next i
        par = New RelEParagrafo(rel)
        par.Inserisci("")
        tab = New RelETabella(rel)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
        tes = New RelTesto("N.")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 250, 208, 6)

        cel.Inserisci(tes)

        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
        tes = New RelTesto("k0 - Coefficiente di spinta a riposo")
        tes.StileCrea()
        tes.Stile.Grassetto = True
        tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 250, 208, 6)

        cel.Inserisci(tes)

        For i = 0 To gs_nrostr - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            tes = New RelTesto("Strato " & (i + 1).ToString)
            tes.StileCrea()
            tes.Stile.Grassetto = True
            tes.Stile.CarColore = System.Drawing.Color.FromArgb(255, 250, 208, 6)

            cel.Inserisci(tes)
            cel = New RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
            ' The k0 rows are fixed text, identical for every layer.
            cel.Inserisci(" Kulhawy & Mayne ")
        Next i
        ' CaricaRelazione passes the finished report to App.RelApriWebCtr for display.
        Return rel
    End Function

    Public Sub New()

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Called after InitializeComponent so that the controls on Me already exist when fonts are
        ' scaled; 96 is passed as the reference value.
        WGui.ScalaFontDpi(Me, 96)

    End Sub
End Class

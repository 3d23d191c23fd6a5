' Drives the main window: it starts the program up, saves the panel and runs the calculation,
' copies the result list to the clipboard, and passes many control events on to shared handlers.
' Startup runs a fixed chain of steps, and each one reports failure through an integer flag where
' 0 means stop. A run has to go in this order: write the panel file, fill the temporary database,
' execute, then show the results. Many handlers read or write module-level state such as
' ni41_disattivaclick and the ni31_assiris_* flags. Every handler that checks ni41_disattivaclick
' does nothing while it equals 1.
Imports p_gest.gest.Gestionale
Imports NodiInviluppo.VarBan.VarieBanali

Partial Public Class NI00_principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Startup chain. Failures before the form is usable end the whole process with End. Later
    ''' failures close the form.
    ''' </summary>
    Private Sub NI00_principale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim whe As Integer
        ' Receives the trace setting as text. It starts empty so that Val gives 0, and tracing
        ' stays off, when nothing is written into it.
        Dim stato_tasto As String = ""

        '-inizializza
        ni02_Module1.DatiCnd = Command()


        '-compilaz prot è quella preliminare con tutti i controlli, per il rilascio
        '-compilaz debug disabilita alcuni controlli nella versione preliminare 
        betatest_c.Visible = compilare_cond.parametricompilazione(ni02_Module1.parprote, ni02_Module1.pardebug, ni02_Module1.DatiCnd)


        ' A 0 result ends the process at once with End, so nothing below runs and no form is
        ' shown.
        If ge3_DefinisciGenerali("NODI - INVILUPPO SOLLECITAZIONI", "NI", "15") = 0 Then End
        ' whe is an output flag here; 0 means the default folders could not be set up.
        ge3_DefinisciCartelleDefault(ni02_Module1.DatiCnd, whe)
        If whe = 0 Then End


        '-traccia
        If ImpostazioneSuFile_(ge2_dir.dirimp & "\prinera.ini", "NODI_INVILUPPO_SOLLECITAZIONI.trace", stato_tasto, "NODI_INVILUPPO_SOLLECITAZIONI.trace    0", 1, " ") = 1 Then
            ' Tracing is turned on only when the lookup in prinera.ini succeeds (returns 1) and
            ' the value read evaluates to exactly 1. Any other text, such as "0", leaves the trace
            ' flag as it was.
            If Val(stato_tasto) = 1 Then varieGest_cond.vg4_traceAttivo = 1
        End If
        ' Runs after the trace flag has been decided above; a 0 in whe ends the program like the
        ' earlier checks.
        vg4_tracesis_inizzializza("", whe)
        If whe = 0 Then End
        ' Writes the command-line data kept in ni02_Module1.DatiCnd to the trace under the
        ' "Generico" heading.
        vg4_tracesis_agg(ni02_Module1.DatiCnd, "Generico", "", 1)
        '------------------------------------------------------
        Me.Text = ge3_intestazioneprogramma_(ge2_dir.dirlav, "", False)
        ' Called with an empty argument; this comes after the title is built from the work folder
        ' ge2_dir.dirlav.
        vg3_settaEditorStampe("")


        '-inizializza la scelta sollecitazioni
        Call NI10_pnn2_annullarisultati_pannello()

        '-in alcuni campi metto un colore sui bordi in modo da renderli visibili
        Call Ni10_gen_imposta_canarini()


        ' Unlike the earlier checks, a failure from here on closes the form with Me.Close instead
        ' of calling End.
        Call ni10_impostazioni_iniziali(whe)
        If whe = 0 Then
            Call Me.Close()
            Exit Sub
        End If

        ' This is the last step, so a failure only closes the form and no Exit Sub is needed.
        Call ni10_riempiStiliTesto(whe)
        If whe = 0 Then
            Call Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the panel to ni_pannello.ni0 in the work folder and then ends the program. The End
    ''' runs whatever whe reports, so the program closes even when the save failed.
    ''' </summary>
    Private Sub chiudi_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chiudi_c.Click
        Dim whe As Integer
        '
        ' '-scrive il file relativo  che cotiene i dati di input, di default: NI_pannello.ni0
        Call ni10_fil_salvafile(ge2_dir.dirlav & "\ni_pannello.ni0", whe)

        End
    End Sub

    ''' <summary>
    ''' Ends the program without saving, so panel changes made since the last save are not written
    ''' to ni_pannello.ni0.
    ''' </summary>
    Private Sub annulla_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles annulla_c.Click
        End
    End Sub

    ''' <summary>
    ''' e.NewValue is the position the scrollbar is moving to, not the old one. It is passed to the
    ''' panel refresh, so the panel follows the thumb during the scroll.
    ''' </summary>
    Private Sub c_Vscroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles c_Vscroll1.Scroll
        Dim val_ As Integer

        '----------------------------------------------------------
        val_ = e.NewValue

        Call NI10_pnn2_aggiorna_pannello_sollecitazioni(val_)
    End Sub


    Private Sub selezPerDescr_c_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selezPerDescr_c.CheckedChanged
        ' Leaves the handler while the guard flag is 1, so setting this control from code does not
        ' start a refresh.
        If ni41_disattivaclick = 1 Then Exit Sub

        ' The description, name and base-node selectors all lead to this same routine, so the
        ' selection mode is worked out again from all of them together.
        Call ni10_pnn2_aggiornatiposelezione()
    End Sub

    Private Sub selezPerNome_c_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selezPerNome_c.CheckedChanged
        If ni41_disattivaclick = 1 Then Exit Sub

        Call ni10_pnn2_aggiornatiposelezione()
    End Sub


    ''' <summary>
    ''' The temporary database must be filled before the schema dialog opens. A 0 in wok skips the
    ''' dialog.
    ''' </summary>
    Private Sub c_dischema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_dischema.Click
        Dim wok As Integer

        Call ni10_riempi_database_temporaneo(wok)
        If wok = 0 Then Exit Sub

        ' Opens the default instance of NI00_schemanodo modally, so this form waits until the
        ' dialog closes.
        NI00_schemanodo.ShowDialog()
    End Sub



    '-riferimento per definire le risultanti
    Private Sub c_rifris_globale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_rifris_globale.CheckedChanged
        If ni41_disattivaclick = 1 Then Exit Sub

        ' The global, pilot-member and given-reference options all refresh the same reference
        ' panel.
        Call NI10_pnn2_aggiorna_pannello_riferimento_risultati()
    End Sub

    Private Sub c_rifris_inizio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_rifris_inizio.CheckedChanged
        If ni41_disattivaclick = 1 Then Exit Sub

        ' Both the start and the end handler store c_rifris_fine.Checked, not their own control's
        ' state, so the flag always follows the end option whichever of the pair fired.
        ni31_assiris_fineasta = InteroDaBooleano_(c_rifris_fine.Checked)

    End Sub

    ''' <summary>
    ''' Mirrors the start handler: one integer flag, taken from c_rifris_fine, records the choice.
    ''' </summary>
    Private Sub c_rifris_fine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_rifris_fine.CheckedChanged
        If ni41_disattivaclick = 1 Then Exit Sub

        ni31_assiris_fineasta = InteroDaBooleano_(c_rifris_fine.Checked)
    End Sub



    ''' <summary>
    ''' Each step gates the next. If the panel file cannot be written, or the temporary database
    ''' cannot be filled, nothing is executed and the earlier results stay on screen.
    ''' </summary>
    Private Sub esegui_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles esegui_c.Click
        Dim whe As Integer
        Dim database_err As Integer

        '-scrive il file che contiene il pannello (valori impostati da utente)
        Call ni10_fil_salvafile(ge2_dir.dirlav & "\ni_pannello.ni0", whe)
        ' whe is 0 when the panel file was not written.
        If whe = 0 Then Exit Sub

        '-scrive il contenuto del pannello su un database temporaneo
        Call ni10_riempi_database_temporaneo(database_err)
        ' As with wok above, 0 means the temporary database was not filled.
        If database_err = 0 Then Exit Sub


        ' ni10_esegui returns no status here, so ni10_risultati always follows it.
        Call ni10_esegui()
        Call ni10_risultati()
    End Sub

    Private Sub soloNodoBase_c_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles soloNodoBase_c.CheckedChanged
        If ni41_disattivaclick = 1 Then Exit Sub

        Call ni10_pnn2_aggiornatiposelezione()
    End Sub

    ''' <summary>
    ''' Same guard and refresh as the global reference option.
    ''' </summary>
    Private Sub c_rifris_astapilota_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_rifris_astapilota.CheckedChanged
        If ni41_disattivaclick = 1 Then Exit Sub

        Call NI10_pnn2_aggiorna_pannello_riferimento_risultati()
    End Sub

    ''' <summary>
    ''' Same guard and refresh as the other result-reference options.
    ''' </summary>
    Private Sub c_rifris_dato_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_rifris_dato.CheckedChanged
        If ni41_disattivaclick = 1 Then Exit Sub

        Call NI10_pnn2_aggiorna_pannello_riferimento_risultati()
    End Sub

    Private Sub c_rifris_coordsuNodobase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_rifris_coordsuNodobase.CheckedChanged
        If ni41_disattivaclick = 1 Then Exit Sub
        ' Unlike the other result-reference options, this only stores the checkbox state as an
        ' integer flag and does not refresh the panel.
        ni31_assiris_coordsuNodobase = InteroDaBooleano_(c_rifris_coordsuNodobase.Checked)
    End Sub

    Private Sub c_rifris_reazioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_rifris_reazioni.CheckedChanged
        If ni41_disattivaclick = 1 Then Exit Sub
        ' Like the handler above, this stores the flag without any panel refresh.
        ni31_assiris_reazioni = InteroDaBooleano_(c_rifris_reazioni.Checked)
    End Sub

    ''' <summary>
    ''' Builds tab-separated text: the title becomes the header row, then each list row is added,
    ''' one row per line, so Excel puts each field in its own cell.
    ''' </summary>
    Private Sub c_copiaExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_copiaExcel.Click
        '-copia su clipboard in modo che possa essere incollata su Excel, usa il carattere tab come separatore

        Dim testo_riga As String
        Dim i As Integer
        Dim stringa_da, stringa_a As String
        Dim trovato, index As Integer


        ' The clipboard is cleared before the empty-list check, so an empty result list leaves the
        ' clipboard empty instead of holding older content.
        Clipboard.Clear()

        If c_tabellarisultati.Items.Count < 1 Then Exit Sub

        testo_riga = c_titoloTabella.Text

        ' When maxima are excluded, the last 26 characters of the header are dropped. For example,
        ' a 100-character title keeps its first 74. The same cut is made on every row below so
        ' that the columns stay aligned.
        If c_copIncludiMassimi.Checked = False Then
            testo_riga = Mid(testo_riga, 1, Len(testo_riga) - 26)
        End If


        testo_riga = Trim(testo_riga)


        ' Double spaces are reduced before the space-to-tab step below, so that gaps between
        ' header words give fewer empty cells.
        stringa_da = "  "
        stringa_a = " "
        sostituisci_stringa(testo_riga, stringa_da, stringa_a, trovato, index, 0, 1)


        ' After the space-to-tab step below, "Caso Sestetto" becomes "Caso", a tab, then
        ' "Sestetto". This gives the header two cells in that position.
        stringa_da = "Caso"
        stringa_a = "Caso Sestetto"
        ' trovato and index are reset before every call so that no state carries over from the
        ' previous replacement.
        trovato = 0
        index = 0
        sostituisci_stringa(testo_riga, stringa_da, stringa_a, trovato, index, 0, 0)


        ' Each remaining space in the header becomes a tab, so each header word lands in its own
        ' Excel cell.
        stringa_da = " "
        stringa_a = vbTab

        trovato = 0
        index = 0
        sostituisci_stringa(testo_riga, stringa_da, stringa_a, trovato, index, 0, 0)

        ' The header is stored alone first; each row is then appended to whatever the clipboard
        ' holds.
        Clipboard.SetText(testo_riga)


        ' Each row's text is read by selecting the row and reading the list's Text. As a side
        ' effect the visible selection moves, and the last row is left selected.
        For i = 0 To c_tabellarisultati.Items.Count - 1

            '-lista nodi ---------------
            c_tabellarisultati.SelectedIndex = i
            testo_riga = c_tabellarisultati.Text


            '-19.11.2012
            If c_copIncludiMassimi.Checked = False Then
                ' The same 26-character cut as the header, so that row cells line up with the
                ' header cells.
                testo_riga = Mid(testo_riga, 1, Len(testo_riga) - 26)
            End If


            '8.7.2013
            stringa_da = "-"
            stringa_a = vbTab
            trovato = 0
            index = 0
            ' Dashes become tabs. This call passes QualeOUT.solo_DESTRA as the mode, where the
            ' other calls pass 0.
            sostituisci_stringa(testo_riga, stringa_da, stringa_a, trovato, index, 0, QualeOUT.solo_DESTRA)


            stringa_da = "|"
            stringa_a = vbTab
            trovato = 0
            index = 0
            ' The "|" column separators become tabs.
            sostituisci_stringa(testo_riga, stringa_da, stringa_a, trovato, index, 0, 0)

            '27.10.2012
            stringa_da = "!"
            stringa_a = vbTab
            trovato = 0
            index = 0
            ' The "!" separators also become tabs.
            sostituisci_stringa(testo_riga, stringa_da, stringa_a, trovato, index, 0, 0)


            stringa_da = " "
            stringa_a = ""
            trovato = 0
            index = 0
            ' Unlike in the header, spaces in a row are removed instead of turned into tabs, so
            ' padding disappears and only the separators above make cells. For example, "N12 |
            ' 3.5" becomes "N12 ", a tab, " 3.5" at the previous step, and "N12", a tab, "3.5"
            ' here.
            sostituisci_stringa(testo_riga, stringa_da, stringa_a, trovato, index, 0, 0)


            ' Appends the row after a CR-LF by reading back the current clipboard text, so the
            ' clipboard grows one line per iteration.
            Clipboard.SetText(Clipboard.GetText & vbCrLf & testo_riga)
        Next

    End Sub

    ''' <summary>
    ''' Saves the panel, then runs again the same initial-settings routine used at load, which
    ''' re-reads the 3D data. The confirmation appears only if both steps succeed.
    ''' </summary>
    Private Sub c_aggiorna_3d_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_aggiorna_3d.Click
        Dim w_ok As Integer

        '8.9.2012
        '-saves the file "NI_pannello.ni0" generated after 1st input
        ni10_fil_salvafile(ge2_dir.dirlav + "\ni_pannello.ni0", w_ok)

        ' w_ok is 0 when the panel could not be saved, and the re-read is skipped.
        If w_ok = 0 Then Exit Sub


        Call ni10_impostazioni_iniziali(w_ok)
        If w_ok = 0 Then Exit Sub


        MsgBox("Aggiornamento dati da 3D effettuato.", MsgBoxStyle.Information, "LETTURA DATI CAD3D")

    End Sub

    ''' <summary>
    ''' Same flow as the Excel copy, but it keeps the fixed-width layout of the list: no separators
    ''' are replaced and only trailing spaces are trimmed.
    ''' </summary>
    Private Sub c_copTesto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_copTesto.Click
        '-copia su clipboard in modo che possa essere incollata su Excel, usa il carattere tab come separatore

        Dim testo_riga As String
        Dim i As Integer


        Clipboard.Clear()

        If c_tabellarisultati.Items.Count < 1 Then Exit Sub

        testo_riga = c_titoloTabella.Text

        If c_copIncludiMassimi.Checked = False Then
            testo_riga = Mid(testo_riga, 1, Len(testo_riga) - 26)
        End If

        ' RTrim keeps leading spaces, so the header stays aligned with the rows in a monospaced
        ' view.
        testo_riga = RTrim(testo_riga)
        Clipboard.SetText(testo_riga)


        For i = 0 To c_tabellarisultati.Items.Count - 1

            '-lista nodi ---------------
            c_tabellarisultati.SelectedIndex = i
            testo_riga = c_tabellarisultati.Text


            '-19.11.2012
            If c_copIncludiMassimi.Checked = False Then
                testo_riga = Mid(testo_riga, 1, Len(testo_riga) - 26)
            End If


            ' Only trailing padding is removed; interior spacing stays as it is in the list.
            testo_riga = RTrim(testo_riga)

            Clipboard.SetText(Clipboard.GetText & vbCrLf & testo_riga)

        Next
    End Sub

    Private Sub c_casi_slu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_casi_slu.Click
        ' Restricts the selection to the SLU cases.
        Call ni10_solo_casi_slu()

        ' Refreshes the stress panel, passing -1 instead of a scrollbar position.
        Call NI10_pnn2_aggiorna_pannello_sollecitazioni(-1)
    End Sub

    '9.1.2015
    Private Sub manuale_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles manuale_c.Click
        ' Opens the manual if it exists in the manuals folder, otherwise it reports the missing
        ' path.
        Dim nf, shl As String
        Dim id As Long

        nf = ge2_dir.dirMan & "\manuale-nodi-inviluppo.pdf"

        ' Dir returns an empty string when no file matches, which is taken as "file missing".
        If Dir(nf, FileAttribute.Normal) = "" Then
            MsgBox("File inesistente:" & vbCr & nf, MsgBoxStyle.Information, ge2_TITOLOPROG)
            Exit Sub
        End If

        ' The path is wrapped in double quotes so that a folder with spaces reaches explorer as
        ' one argument.
        shl = "EXPLORER.EXE """ & nf & """"
        ' Wait is False, so Shell returns at once and the manual opens independently of this form.
        id = Shell(shl, AppWinStyle.Hide, False, -1)
    End Sub

    ''' <summary>
    ''' Every combo event here casts sender to a ComboBox and passes it to cmbChanged, so one
    ''' routine handles all these combos and tells them apart by the control passed in.
    ''' </summary>
    Private Sub c_sesOper_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sesOper.SelectedIndexChanged
        Dim combo_chiamante As System.Windows.Forms.ComboBox
        combo_chiamante = CType(sender, System.Windows.Forms.ComboBox)
        Call cmbChanged(combo_chiamante)
    End Sub

    ''' <summary>
    ''' The procedure name differs from the control name; only the Handles clause binds it to
    ''' c_nroastebase.
    ''' </summary>
    Private Sub nroastebase_c_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_nroastebase.SelectedIndexChanged
        Dim combo_chiamante As System.Windows.Forms.ComboBox
        combo_chiamante = CType(sender, System.Windows.Forms.ComboBox)
        Call cmbChanged(combo_chiamante)

    End Sub

    Private Sub c_nodipundes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_nodipundes.SelectedIndexChanged
        Dim combo_chiamante As System.Windows.Forms.ComboBox
        combo_chiamante = CType(sender, System.Windows.Forms.ComboBox)
        Call cmbChanged(combo_chiamante)
    End Sub

    ''' <summary>
    ''' The five c_astepundes combos, 00 to 04, all take the same route through cmbChanged.
    ''' </summary>
    Private Sub c_astepundes00_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_astepundes00.SelectedIndexChanged
        Dim combo_chiamante As System.Windows.Forms.ComboBox
        combo_chiamante = CType(sender, System.Windows.Forms.ComboBox)
        Call cmbChanged(combo_chiamante)

    End Sub

    Private Sub c_astepundes01_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_astepundes01.SelectedIndexChanged
        Dim combo_chiamante As System.Windows.Forms.ComboBox
        combo_chiamante = CType(sender, System.Windows.Forms.ComboBox)
        Call cmbChanged(combo_chiamante)
    End Sub

    Private Sub c_astepundes02_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_astepundes02.SelectedIndexChanged
        Dim combo_chiamante As System.Windows.Forms.ComboBox
        combo_chiamante = CType(sender, System.Windows.Forms.ComboBox)
        Call cmbChanged(combo_chiamante)
    End Sub

    Private Sub c_astepundes03_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_astepundes03.SelectedIndexChanged
        Dim combo_chiamante As System.Windows.Forms.ComboBox
        combo_chiamante = CType(sender, System.Windows.Forms.ComboBox)
        Call cmbChanged(combo_chiamante)
    End Sub

    Private Sub c_astepundes04_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_astepundes04.SelectedIndexChanged
        Dim combo_chiamante As System.Windows.Forms.ComboBox
        combo_chiamante = CType(sender, System.Windows.Forms.ComboBox)
        Call cmbChanged(combo_chiamante)
    End Sub


    ''' <summary>
    ''' The ten c_selCas checkboxes, 00 to 09, each pass themselves to chbChanged, which receives
    ''' the control that changed.
    ''' </summary>
    Private Sub c_selCas00_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas00.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub

    Private Sub c_selCas01_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas01.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub

    Private Sub c_selCas02_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas02.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub

    Private Sub c_selCas03_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas03.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub

    Private Sub c_selCas04_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas04.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub

    Private Sub c_selCas05_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas05.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub

    Private Sub c_selCas06_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas06.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub

    Private Sub c_selCas07_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas07.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub

    Private Sub c_selCas08_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas08.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub

    Private Sub c_selCas09_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_selCas09.CheckedChanged
        Dim checkbox_chiamante As System.Windows.Forms.CheckBox

        checkbox_chiamante = CType(sender, System.Windows.Forms.CheckBox)
        Call chbChanged(checkbox_chiamante)
    End Sub


    ''' <summary>
    ''' Each text field has three handlers. KeyDown goes to TbKeyDown, losing focus goes to
    ''' TbValuta, and a mouse press goes to TbMouseDown. The control itself is always passed so that
    ''' one routine can serve all fields.
    ''' </summary>
    Private Sub c_descrizione_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_descrizione.KeyDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbKeyDown(textbox_chiamante, e)

    End Sub

    ''' <summary>
    ''' The field is checked by TbValuta when focus leaves it, not on every keystroke.
    ''' </summary>
    Private Sub c_descrizione_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_descrizione.LostFocus
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbValuta(textbox_chiamante)
    End Sub

    Private Sub c_descrizione_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_descrizione.MouseDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbMouseDown(textbox_chiamante, e)
    End Sub

    ''' <summary>
    ''' The base node name field uses the same three shared routines as the description.
    ''' </summary>
    Private Sub c_nomenodobase_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_nomenodobase.KeyDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbKeyDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomenodobase_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_nomenodobase.LostFocus
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbValuta(textbox_chiamante)
    End Sub

    Private Sub c_nomenodobase_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_nomenodobase.MouseDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbMouseDown(textbox_chiamante, e)
    End Sub

    ''' <summary>
    ''' The node-name string field follows the same pattern.
    ''' </summary>
    Private Sub c_stringanominodi_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_stringanominodi.KeyDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbKeyDown(textbox_chiamante, e)
    End Sub

    Private Sub c_stringanominodi_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stringanominodi.LostFocus
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbValuta(textbox_chiamante)
    End Sub

    Private Sub c_stringanominodi_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_stringanominodi.MouseDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbMouseDown(textbox_chiamante, e)
    End Sub

    ''' <summary>
    ''' The five base-member name fields, 00 to 04, repeat the same three-handler pattern.
    ''' </summary>
    Private Sub c_nomeastabase00_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_nomeastabase00.KeyDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbKeyDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomeastabase00_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_nomeastabase00.LostFocus
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbValuta(textbox_chiamante)
    End Sub

    Private Sub c_nomeastabase00_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_nomeastabase00.MouseDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbMouseDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomeastabase01_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_nomeastabase01.KeyDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbKeyDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomeastabase01_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_nomeastabase01.LostFocus
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbValuta(textbox_chiamante)
    End Sub

    Private Sub c_nomeastabase01_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_nomeastabase01.MouseDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbMouseDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomeastabase02_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_nomeastabase02.KeyDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbKeyDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomeastabase02_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_nomeastabase02.LostFocus
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbValuta(textbox_chiamante)
    End Sub

    Private Sub c_nomeastabase02_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_nomeastabase02.MouseDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbMouseDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomeastabase03_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_nomeastabase03.KeyDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbKeyDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomeastabase03_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_nomeastabase03.LostFocus
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbValuta(textbox_chiamante)
    End Sub

    Private Sub c_nomeastabase03_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_nomeastabase03.MouseDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbMouseDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomeastabase04_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_nomeastabase04.KeyDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbKeyDown(textbox_chiamante, e)
    End Sub

    Private Sub c_nomeastabase04_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_nomeastabase04.LostFocus
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbValuta(textbox_chiamante)
    End Sub

    Private Sub c_nomeastabase04_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_nomeastabase04.MouseDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbMouseDown(textbox_chiamante, e)
    End Sub

    ''' <summary>
    ''' The member-name string field follows the same KeyDown, LostFocus and MouseDown routing.
    ''' </summary>
    Private Sub c_stringanomiaste00_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_stringanomiaste00.KeyDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbKeyDown(textbox_chiamante, e)
    End Sub

    ''' <summary>
    ''' Evaluated through TbValuta when the field loses focus.
    ''' </summary>
    Private Sub c_stringanomiaste00_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stringanomiaste00.LostFocus
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbValuta(textbox_chiamante)
    End Sub

    ''' <summary>
    ''' Mouse presses go to the shared TbMouseDown with the mouse event data.
    ''' </summary>
    Private Sub c_stringanomiaste00_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_stringanomiaste00.MouseDown
        Dim textbox_chiamante As System.Windows.Forms.TextBox

        textbox_chiamante = CType(sender, System.Windows.Forms.TextBox)
        Call TbMouseDown(textbox_chiamante, e)
    End Sub

End Class

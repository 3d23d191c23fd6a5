' Runs the main window of the timber member check program. On load it reads the command line, sets
' up folders, trace and title, reads structure, materials, member descriptions, load cases,
' sections and inserts from the working folder, and then builds the panel. After that, every
' button, combo, checkbox and text box writes into shared l31_ state and redraws the panel through
' l10_pnn2_gestione_pannello. Every checkbox and combo handler returns at once while
' l31_disattivaclick is 1. The calculation only runs after f10_pnn2_salvaimpostazioni reports
' success, and closing or cancelling ends the process with End.
Imports p_leggi3D
Imports p_gest
Imports Legno.VarBan

Partial Public Class L00_principale
    Inherits System.Windows.Forms.Form

    '#################################################################################################
    '##### LOAD DEL FORM
    '#################################################################################################
    Private Sub L00_principale_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Risultato1 is reused as the status of each setup and reading step in turn, with 0
        ' meaning failure; Risultato is kept apart for the result of opening the ELEF file.
        Dim Risultato As Integer, Risultato1 As Integer
        Dim DatiStringa As String = ""
        Dim attivaLeggi3D As Integer


        ' Command() returns the whole command line as one string. It is kept in DatiCnd because
        ' the visibility, folder, trace, password and fileinp steps below all parse it.
        DatiCnd = Command()

        'abilita o meno alcuni oggetti protetti per release notes
        betatest_c.Visible = Compilare_cond.parametricompilazione(parprote, pardebug, DatiCnd)

        'sistema intestazione generica
        If gest.Gestionale.ge3_DefinisciGenerali("VERIFICA ASTE IN LEGNO", "LE", "17") = 0 Then End

        'definisco cartelle standard
        Call gest.Gestionale.ge3_DefinisciCartelleDefault(DatiCnd, Risultato1)
        ' A zero status ends the process immediately through End, before any data is read or the
        ' form is shown.
        If Risultato1 = 0 Then End

        'sistema trace
        If VarieBanali.impostazionesufile_(gest.Gestionale.ge2_dir.dirimp & "\prinera.ini", "LEGNO.trace", DatiStringa, "LEGNO.trace                  0", 1, " ") = 1 Then If Val(DatiStringa) = 1 Then varieGest_cond.vg4_traceAttivo = 1
        ' The trace must be initialised before anything is logged; a zero status ends the program.
        Call varieGest_cond.vg4_tracesis_inizzializza("", Risultato1)
        If Risultato1 = 0 Then End
        ' The raw command line is recorded in the trace under the "Generico" heading.
        Call varieGest_cond.vg4_tracesis_agg(DatiCnd, "Generico", "", 1)

        ' The password check runs only when parprote is 0; any other value skips it entirely.
        If parprote = 0 Then
            ' When the check returns 0, a critical message is shown and the process ends.
            If codTempo.idt_controllo_(Val("17"), 26, DatiCnd) = 0 Then
                MsgBox("PASSWORD NON TROVATA", vbCritical, gest.Gestionale.ge2_TITOLOPROG)
                End
            End If
        End If


        ' -1 means "do not read 3D data". Only the exact fileinp value below switches this to 1.
        attivaLeggi3D = -1
        ' Looks for a fileinp entry in the command line, with "=" before the value and "|" after
        ' it. When no entry is found, attivaLeggi3D stays -1 and no message appears.
        If VarieBanali.estraistringadatesto_(DatiCnd, "fileinp", DatiStringa, "=", "|", 0) = 1 Then
            ' The comparison ignores case through LCase, so VERLEGNO_3D.TMP also matches. Any
            ' other name only produces a warning, and loading continues without the 3D read.
            If LCase(DatiStringa) = "verlegno_3d.tmp" Then
                attivaLeggi3D = 1
            Else
                MsgBox("File di input non riconosciuto.", vbExclamation, gest.Gestionale.ge2_TITOLOPROG)
            End If
        End If

        ' The window title is built from the working folder once the folders are known.
        Me.Text = gest.Gestionale.ge3_intestazioneprogramma_(gest.Gestionale.ge2_dir.dirlav, "", False)


        '--------- settaggi vari
        Call varieGest_cond.vg3_settaEditorStampe("")

        'Aggiorna il form
        l32_str3d.legstr(gest.Gestionale.ge2_dir.dirlav, "struttur.str", Risultato1, 1, 0)
        If Risultato1 = 0 Then Me.Close() : Exit Sub
        l32_mat3d.legmat(gest.Gestionale.ge2_dir.dirlav, Risultato1)
        If Risultato1 = 0 Then Me.Close() : Exit Sub
        l32_desast3d.legdesast(gest.Gestionale.ge2_dir.dirlav, Risultato1)
        If Risultato1 = 0 Then Me.Close() : Exit Sub
        l32_casi3d.legcas(gest.Gestionale.ge2_dir.dirlav, "", Risultato1)
        If Risultato1 = 0 Then Me.Close() : Exit Sub
        l32_sez3d.legsez(gest.Gestionale.ge2_dir.dirlav, Risultato1)
        If Risultato1 = 0 Then Me.Close() : Exit Sub
        l32_ins3D.legIns(gest.Gestionale.ge2_dir.dirlav, Risultato1)
        If Risultato1 = 0 Then Me.Close() : Exit Sub

        Call l10_gen_imposta_canarini()


        'il RESET prevede di definire i default: 1- solo class  2- tutto(compreso nome file di input)
        l10_reset_database()

        'sistema struttura ELEF
        l10_fil_aprifile(gest.Gestionale.ge2_dir.dirlav & "\" & L30_nomefile, Risultato)
        ' The material file in the dirCus folder is opened only when opening the ELEF file in the
        ' working folder set Risultato to 0.
        If Risultato = 0 Then Call l10_fil_mat_aprifile(gest.Gestionale.ge2_dir.dirCus & "\" & L30_mat_nomfil, Risultato)


        ' Full panel refresh with all three arguments at 0, the same call reset_c makes. It runs
        ' before the optional 3D read.
        Call l10_pnn2_gestione_pannello(0, 0, 0)
        If attivaLeggi3D = 1 Then                 'se chiamato con nome file 'verlegno_3d.tmp da progst allora legge il file .3D
            ' Runs only when the fileinp value matched. A zero status closes the form.
            Call l10_pnn2_LeggiDati3D(Risultato1)
            If Risultato1 = 0 Then Me.Close()
        End If

        ' Case label colours are set at the end of loading. The case editing and case reset
        ' buttons call this again.
        Call l10_cas_colorelabel()



    End Sub

    '#################################################################################################
    '##### PULSANTI PRINCIPALI DI ESECUZIONE
    '#################################################################################################
    Private Sub chiudi_c_Click(sender As Object, e As EventArgs) Handles chiudi_c.Click
        ' The status from saving the settings is not checked here, so the process ends through End
        ' even when saving reports 0.
        Dim Risultato As Integer

        Call f10_pnn2_salvaimpostazioni(Risultato) 'identifica le impostazioni 
        End
    End Sub

    Private Sub esegui_c_Click(sender As Object, e As EventArgs) Handles esegui_c.Click
        Dim risultato As Integer

        ' The info label is cleared first, so any text seen after the run comes from this save and
        ' calculation.
        info_c.Text = ""
        ' A zero result from saving the settings stops the run before f10_cal_calcolo_tutto, so
        ' the calculation never starts from settings that failed to save.
        Call f10_pnn2_salvaimpostazioni(risultato) 'identifica le impostazioni + risultato
        If risultato = 0 Then Exit Sub

        Call f10_cal_calcolo_tutto(risultato)

    End Sub

    ''' <summary>
    ''' Ends the process directly, without the settings save that chiudi_c performs.
    ''' </summary>
    Private Sub annulla_c_Click(sender As Object, e As EventArgs) Handles annulla_c.Click
        End
    End Sub

    '#################################################################################################
    '##### CHIAMATA A NOME FILE PER IL PROSSIMO SALVATAGGIO
    '#################################################################################################
    Private Sub nomfilauto_c_CheckedChanged(sender As Object, e As EventArgs) Handles nomfilauto_c.CheckedChanged
        ' This guard is shared by every checkbox and combo handler. While l31_disattivaclick is 1,
        ' changes to the controls neither store values nor redraw the panel.
        If l31_disattivaclick = 1 Then Exit Sub
        ' This reads nomfilAssegnato_c rather than the sender, so this handler and the next both
        ' store the same value: the integer form of whether the assigned name option is checked.
        l31_fil_automatico = VarieBanali.InteroDaBooleano_(nomfilAssegnato_c.Checked)
        ' Redraws with the pattern (-2, 0, -2), which the selection combos and the member name
        ' checkbox also use.
        Call l10_pnn2_gestione_pannello(-2, 0, -2)
    End Sub

    ''' <summary>
    ''' The paired option for the file name. It stores the same flag as nomfilauto_c_CheckedChanged
    ''' and redraws the panel the same way.
    ''' </summary>
    Private Sub nomfilAssegnato_c_CheckedChanged(sender As Object, e As EventArgs) Handles nomfilAssegnato_c.CheckedChanged
        If l31_disattivaclick = 1 Then Exit Sub
        l31_fil_automatico = VarieBanali.InteroDaBooleano_(nomfilAssegnato_c.Checked)
        Call l10_pnn2_gestione_pannello(-2, 0, -2)
    End Sub

    '#################################################################################################
    '##### funzioni al click sui combo
    '#################################################################################################
    Private Sub cb_desast_c_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_desast_c.SelectedIndexChanged
        If l31_disattivaclick = 1 Then Exit Sub
        ' The stored selection is computed by l10_pnn2_sel_desast_variabile_ and not taken from
        ' the combo index, unlike classeServizio_c below.
        l31_sel_desast = l10_pnn2_sel_desast_variabile_()
        Call l10_pnn2_gestione_pannello(-2, 0, -2)
    End Sub

    Private Sub cb_materiale_c_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_materiale_c.SelectedIndexChanged
        If l31_disattivaclick = 1 Then Exit Sub
        ' Same pattern as the description combo, but for the material selection.
        l31_sel_materiale = l10_pnn2_sel_material_variabile_()
        Call l10_pnn2_gestione_pannello(-2, 0, -2)
    End Sub

    Private Sub cb_colore_c_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_colore_c.SelectedIndexChanged
        If l31_disattivaclick = 1 Then Exit Sub
        ' Same pattern again, for the colour selection.
        l31_sel_colore = l10_pnn2_sel_color_variabile_()
        Call l10_pnn2_gestione_pannello(-2, 0, -2)
    End Sub

    '#################################################################################################
    '##### cliccato reset
    '#################################################################################################
    Private Sub reset_c_Click(sender As Object, e As EventArgs) Handles reset_c.Click
        ' The database defaults are reset first, then the panel is rebuilt with all arguments at
        ' 0, as at load time.
        Call l10_reset_database()
        Call l10_pnn2_gestione_pannello(0, 0, 0)
    End Sub

    '#################################################################################################
    '##### ricerca del pdf
    '#################################################################################################
    Private Sub manuale_c_Click(sender As Object, e As EventArgs) Handles manuale_c.Click
        Dim percorso As String
        Dim Risulta As Integer

        ' The message label is set back to black and emptied, so text and colour from earlier
        ' operations do not stay on screen.
        info_c.ForeColor = Color.Black
        info_c.Text = ""

        ' The manual is looked up in the dirMan folder. The help document further down is looked
        ' up in dirHel instead.
        percorso = gest.Gestionale.ge2_dir.dirMan & "\manuale-legno.pdf"
        ' With vbNormal, Dir returns an empty string when the file does not exist, so only an
        ' existing file is passed to Explorer.
        If Dir(percorso, vbNormal) = "" Then
            MsgBox("File inesistente:" & vbCr & percorso, vbInformation, gest.Gestionale.ge2_TITOLOPROG)
        Else
            ' The quotes around the path keep a path that contains spaces as a single argument for
            ' EXPLORER.EXE.
            Risulta = Shell("EXPLORER.EXE """ & percorso & """", vbHide)

        End If
    End Sub

    '#################################################################################################
    '##### CAMBIATA SCELTA STAGIONATURA
    '#################################################################################################
    Private Sub tipolegno_c_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tipolegno_c.SelectedIndexChanged
        If l31_disattivaclick = 1 Then Exit Sub

        ' The seasoning value comes from l10_pnn2_sel_tipolegno_variabile_(-2). The redraw pattern
        ' (-2, -2, 0) is shared with the service class combo and the two case buttons.
        l31_mat_tipo_legno = l10_pnn2_sel_tipolegno_variabile_(-2)
        Call l10_pnn2_gestione_pannello(-2, -2, 0)
    End Sub

    Private Sub classeServizio_c_SelectedIndexChanged(sender As Object, e As EventArgs) Handles classeServizio_c.SelectedIndexChanged
        If l31_disattivaclick = 1 Then Exit Sub

        ' The raw SelectedIndex is stored, so with no item selected the value is -1.
        l31_mat_classe_servizio = classeServizio_c.SelectedIndex
        Call l10_pnn2_gestione_pannello(-2, -2, 0)
    End Sub

    '#################################################################################################
    '##### Selezione nome aste obbligatorio
    '#################################################################################################
    Private Sub sel_nomiaste_c_CheckedChanged(sender As Object, e As EventArgs) Handles sel_nomiaste_c.CheckedChanged
        If l31_disattivaclick = 1 Then Exit Sub
        ' The checkbox state is stored as an integer in l31_sel_nomiaste before the redraw.
        l31_sel_nomiaste = VarieBanali.InteroDaBooleano_(sel_nomiaste_c.Checked)
        Call l10_pnn2_gestione_pannello(-2, 0, -2)
    End Sub


    '#################################################################################################
    '##### Pulsanti per subroutine esterne
    '#################################################################################################
    '#########################################################
    private sub aprifile_c_Click(sender As Object, e As EventArgs) Handles aprifile_c.Click
    dim percorso as string

    info_c.ForeColor = color.black
    info_c.Text = ""

       ' The path is the working folder plus the name returned by l10_fil_nome_relaz_normale_. It
       ' gets the same existence check as manuale_c, but an existing file is opened with
       ' vg3_lanciaBloccoNote instead of Explorer.
       percorso = gest.Gestionale.ge2_dir.dirlav & "\" & l10_fil_nome_relaz_normale_()
        If Dir(percorso, vbNormal) = "" Then
            MsgBox("File inesistente:" & vbCr & percorso, vbInformation, gest.Gestionale.ge2_TITOLOPROG)
        Else
            Call varieGest_cond.vg3_lanciaBloccoNote(percorso, 0)

        End If

    End Sub

    '#########################################################
    private sub aprifileSintetico_c_Click(sender As Object, e As EventArgs) Handles aprifileSintetico_c.Click
    dim percorso as string

    info_c.ForeColor = color.black
    info_c.Text = ""

     
        ' Differs from aprifile_c only in the file name, which here comes from
        ' l10_fil_nome_relaz_sintetico_.
        percorso = gest.Gestionale.ge2_dir.dirlav & "\" & l10_fil_nome_relaz_sintetico_()
        If Dir(percorso, vbNormal) = "" Then
            MsgBox("File inesistente:" & vbCr & percorso, vbInformation, gest.Gestionale.ge2_TITOLOPROG)
        Else
            Call varieGest_cond.vg3_lanciaBloccoNote(percorso, 0)

        End If


    End Sub

    '#########################################################
    private sub modifica_casi_c_Click(sender As Object, e As EventArgs) Handles modifica_casi_c.Click

        ' ShowDialog is modal, so the label colours and the panel are refreshed only after the
        ' case dialog has been closed.
        L00_modificacasi.ShowDialog()
        call l10_cas_colorelabel()
        call l10_pnn2_gestione_pannello(-2, -2, 0)

    End Sub

    private sub reset_casi_c_Click(sender As Object, e As EventArgs) Handles reset_casi_c.Click

        ' The case pointer data is regenerated, and then the labels and panel are refreshed in the
        ' same order as after editing.
        call l11_cas_generaPuntatoria3D()
        Call l10_cas_colorelabel()
        call l10_pnn2_gestione_pannello(-2, -2, 0)

    End Sub

    '#################################################################################################
    '##### FORM VISUALIZZAZIONE TABELLE
    '#################################################################################################
    private sub aiuto_tabMatNorma_c_Click(sender As Object, e As EventArgs) Handles aiuto_tabMatNorma_c.Click
        ' Shows the image already held by the form's own picture control in the viewer, so no file
        ' is read. The two -1 arguments are shared with the next handler.
        VM1_vis_immagini_cond.VM2_carica_da_image(tabella_11_7_I_c.Image, "IMMAGINE", -1, -1)
    End Sub

    ''' <summary>
    ''' Same viewer call, this time with the image of tabella_4_4_II_c.
    ''' </summary>
    private sub aiuto_tabClassi_c_Click(sender As Object, e As EventArgs) Handles aiuto_tabClassi_c.Click
        VM1_vis_immagini_cond.VM2_carica_da_image(tabella_4_4_II_c.Image, "IMMAGINE", -1, -1)
    End Sub

    '#################################################################################################
    '##### PROGRAMMA CHE LEGGE DOCUMENTI SULLA TECNICA DEL CALCOLO
    '#################################################################################################
    private sub aiuto_relaz_c_Click(sender As Object, e As EventArgs) Handles aiuto_relaz_c.Click
    dim percorso as string
    Dim risulta As Long

    info_c.ForeColor = color.black
    info_c.Text = ""
        ' The help document comes from the dirHel folder. The existence check and the launch
        ' through Explorer are the same as for the manual.
        percorso = gest.Gestionale.ge2_dir.dirHel & "\le_legendarelcalcolo.pdf"
        If Dir(percorso, vbNormal) = "" Then
            MsgBox("File inesistente:" & vbCr & percorso, vbInformation, gest.Gestionale.ge2_TITOLOPROG)
        Else
        risulta = Shell("EXPLORER.EXE """ & percorso & """", vbHide)

        End If


    End Sub

    '#################################################################################################
    '##### PROGRAMMA CHE GESTISCE L'ARCHIVIO DELLE SEZIONI
    '#################################################################################################
    private sub archivio_c_Click(sender As Object, e As EventArgs) Handles archivio_c.Click

        ' The section archive dialog is modal. It is the only handler that redraws with the
        ' pattern (0, -2, 0).
        L00_archivio.ShowDialog()
        call l10_pnn2_gestione_pannello(0, -2, 0)

    End Sub

    '#################################################################################################
    '###### ricerca sul database
    '#################################################################################################
    private sub cerca_c_Click(sender As Object, e As EventArgs) Handles cerca_c.Click
    dim DesSel as string

    'mette in DesSel quella attuale e poi consente di cambiarla con quella scelta
    DesSel= l31_sel_nomastelenco 

        'richiesto di identificare una colonna con dup=0 e caratt=1
        call ChiamaCerca_cond.cer1_CercaNomi(gest.Gestionale.ge2_TITOLOPROG, DesSel, 1, 0, "")

    ' Whatever DesSel holds after the search call is stored back. If the search leaves it
    ' unchanged, the current member list selection stays.
    l31_sel_nomastelenco = DesSel
       ' The selection part of the panel is refreshed through
       ' l10_pnn2_aggiorna_pannello_selezioni, not through a full gestione_pannello call.
       call l10_pnn2_aggiorna_pannello_selezioni()

    End Sub


    '#################################################################################################
    '##### GESTIONE DEI DATI DEL PANNELLO
    '#################################################################################################
    '#################################################################################################
    '##### CARATTERISTICHE DEL MATERIALE
    private sub mat_descrizione_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_descrizione_c.KeyDown
        ' The assignment converts sender to TextBox implicitly. A sender of any other type would
        ' throw InvalidCastException. Every KeyDown and LostFocus pair below repeats this wiring.
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    ''' <summary>
    ''' Leaving the box runs TbValuta, so a value typed without pressing Enter is still evaluated.
    ''' </summary>
    private sub mat_descrizione_c_LostFocus(sender As Object, e As EventArgs) Handles mat_descrizione_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_norma_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_norma_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub  mat_norma_c_LostFocus(sender As Object, e As EventArgs) Handles mat_norma_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_classe_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_classe_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_classe_c_LostFocus(sender As Object, e As EventArgs) Handles mat_classe_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_fmk_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_fmk_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_fmk_c_LostFocus(sender As Object, e As EventArgs) Handles mat_fmk_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_ft0k_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_ft0k_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_ft0k_c_LostFocus(sender As Object, e As EventArgs) Handles mat_ft0k_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_ft90k_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_ft90k_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_ft90k_c_LostFocus(sender As Object, e As EventArgs) Handles mat_ft90k_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_fc0k_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_fc0k_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_fc0k_c_LostFocus(sender As Object, e As EventArgs) Handles mat_fc0k_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_fc90k_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_fc90k_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_fc90k_c_LostFocus(sender As Object, e As EventArgs) Handles mat_fc90k_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_fvk_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_fvk_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_fvk_c_LostFocus(sender As Object, e As EventArgs) Handles mat_fvk_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_E0m_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_E0m_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_E0m_c_LostFocus(sender As Object, e As EventArgs) Handles mat_E0m_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_E005_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_E005_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_E005_c_LostFocus(sender As Object, e As EventArgs) Handles mat_E005_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_E90m_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_E90m_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_E90m_c_LostFocus(sender As Object, e As EventArgs) Handles mat_E90m_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_Gm_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_Gm_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_Gm_c_LostFocus(sender As Object, e As EventArgs) Handles mat_Gm_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    ''' <summary>
    ''' The Handles clause names mat_rok_c while the method says mat_Rok. VB identifiers ignore
    ''' case, so both refer to the same control.
    ''' </summary>
    private sub mat_Rok_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_rok_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub  mat_Rok_c_LostFocus(sender As Object, e As EventArgs) Handles mat_rok_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub mat_Rom_c_KeyDown(sender As Object, e As KeyEventArgs) Handles mat_rom_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub mat_Rom_c_LostFocus(sender As Object, e As EventArgs) Handles mat_rom_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    ''' <summary>
    ''' The output file name box uses the same evaluate and restore helpers as the material fields.
    ''' </summary>
    private sub nomfilout_c_KeyDown(sender As Object, e As KeyEventArgs) Handles nomfilout_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub nomfilout_c_LostFocus(sender As Object, e As EventArgs) Handles nomfilout_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    '################################################################################
    private sub sel_nomasteelenco_c_KeyDown(sender As Object, e As KeyEventArgs) Handles sel_nomasteelenco_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub  sel_nomasteelenco_c_LostFocus(sender As Object, e As EventArgs) Handles sel_nomasteelenco_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    ''' <summary>
    ''' The kmod0 to kmod4 boxes each use the identical KeyDown and LostFocus pair.
    ''' </summary>
    private sub kmod0_c_KeyDown(sender As Object, e As KeyEventArgs) Handles kmod0_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub kmod0_c_LostFocus(sender As Object, e As EventArgs) Handles kmod0_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub kmod1_c_KeyDown(sender As Object, e As KeyEventArgs) Handles kmod1_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub kmod1_c_LostFocus(sender As Object, e As EventArgs) Handles kmod1_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub kmod2_c_KeyDown(sender As Object, e As KeyEventArgs) Handles kmod2_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub kmod2_c_LostFocus(sender As Object, e As EventArgs) Handles kmod2_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub kmod3_c_KeyDown(sender As Object, e As KeyEventArgs) Handles kmod3_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub kmod3_c_LostFocus(sender As Object, e As EventArgs) Handles kmod3_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub kmod4_c_KeyDown(sender As Object, e As KeyEventArgs) Handles kmod4_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub kmod4_c_LostFocus(sender As Object, e As EventArgs) Handles kmod4_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    ''' <summary>
    ''' The remaining boxes, from riferimento_c to tauMinTor_c, follow the same two-handler pattern.
    ''' </summary>
    private sub riferimento_c_KeyDown(sender As Object, e As KeyEventArgs) Handles riferimento_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub riferimento_c_LostFocus(sender As Object, e As EventArgs) Handles riferimento_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub gammaM_c_KeyDown(sender As Object, e As KeyEventArgs) Handles gammaM_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub gammaM_c_LostFocus(sender As Object, e As EventArgs) Handles gammaM_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub kdef_c_KeyDown(sender As Object, e As KeyEventArgs) Handles kdef_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub kdef_c_LostFocus(sender As Object, e As EventArgs) Handles kdef_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub betac_c_KeyDown(sender As Object, e As KeyEventArgs) Handles betaC_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub betac_c_LostFocus(sender As Object, e As EventArgs) Handles betaC_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    private sub tauMinTor_c_KeyDown(sender As Object, e As KeyEventArgs) Handles tauMinTor_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub

    private sub tauMinTor_c_LostFocus(sender As Object, e As EventArgs) Handles tauMinTor_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    ''' <summary>
    ''' Enter evaluates the box with TbValuta, the same call LostFocus makes, and Escape restores it
    ''' with TbRipristina. Any other key is ignored here. Because e.Handled is never set, the key
    ''' still reaches the TextBox.
    ''' </summary>
    Public Sub TbKeyDown(Tb As TextBox, e As KeyEventArgs)
        If e.KeyCode = Keys.Return Then
            TbValuta(Tb)
        ElseIf e.KeyCode = Keys.Escape Then
            TbRipristina(Tb)
        End If
    End Sub


End Class

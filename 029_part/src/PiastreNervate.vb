Imports MideVan

Partial Public Class PiastreNervate

    ''' <summary>
    ''' Set while code writes txt_descri, so its TextChanged handler returns at once.
    ''' </summary>
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Values of nerv_calcol, nerv_tipolo and nerv_descri saved on load and put back by Annulla.
    ''' </summary>
    Private bk_nerv_calcol As Integer
    ''' <summary>
    ''' Holds nerv_tipolo as it was on entry. In this form 1 selects the simply supported tables and
    ''' 2 selects the tables for a plate with at least one restrained edge; any other value leaves
    ''' both support radios unchecked.
    ''' </summary>
    Private bk_nerv_tipolo As Integer
    ''' <summary>
    ''' Copy of nerv_descri taken on entry. Annulla writes it back, so every description typed since
    ''' the form opened is discarded on cancel.
    ''' </summary>
    Private bk_nerv_descri As String

    ''' <summary>
    ''' Runs once when the form is first shown. The order is: snapshot, then support type, then
    ''' mode, then the description box. The support radio handlers clear all result boxes, so they
    ''' run before the mode block reloads the lists. The description box is filled last, through
    ''' AggiornaControlli, so the text written by code is not validated as if it had been typed.
    ''' </summary>
    Private Sub PiastreNervate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The snapshot must be taken before any control is touched. Checking the radio buttons
        ' below runs their CheckedChanged handlers, which write nerv_tipolo and nerv_calcol and
        ' reload the combo boxes.
        backup_crea()

        'inizializzazione variabili
        b_eventoff = True

        ' If nerv_tipolo is neither 1 nor 2, no support radio is checked, cb_dim_partenza stays
        ' empty and bt_calcola2 loads nothing.
        If (nerv_tipolo = 1) Then
            ' Setting Checked raises rb_sempl_appog_CheckedChanged only if the button was not
            ' already checked. That handler does not test b_eventoff, so it runs in full: it
            ' writes 1 back into nerv_tipolo, fills cb_dim_partenza with the sixteen simply
            ' supported entries and clears all three result controls.
            rb_sempl_appog.Checked = True
        ElseIf (nerv_tipolo = 2) Then
            ' Same for the restrained-edge button. Its handler writes 2, loads the fourteen
            ' restrained-edge entries and clears the results, even though b_eventoff is set at
            ' this point.
            rb_lato_vincol.Checked = True
        End If

        ' Checking the mode radio runs its handler, which enables that group box and loads its
        ' list. With any other nerv_calcol both group boxes stay enabled and cb_rei_partenza is
        ' not loaded.
        If (nerv_calcol = 1) Then
            ' Setting Checked raises rb_calcola_resist_CheckedChanged when the button changes
            ' state. That handler already enables the group boxes this way and loads the rib list.
            ' The explicit assignments that follow give the same state when no event is raised
            ' because the button was already checked.
            rb_calcola_resist.Checked = True
            gb_calcola_resist.Enabled = True
            ' Unchecking raises rb_calcola_dimensioni_CheckedChanged only if the button was
            ' checked, and that handler does nothing for an unchecked button. The group box state
            ' therefore comes from the next assignment and from the resist handler.
            rb_calcola_dimensioni.Checked = False
            gb_calcola_dimensioni.Enabled = False
            ' Fills cb_dim_partenza again, after any fill done by the radio handlers above.
            ' Re-selecting the stored rib index runs cb_dim_partenza_SelectedIndexChanged once
            ' more, which refreshes the flange text box and clears txt_rei_arrivo.
            CaricaDimensioni()
        ElseIf (nerv_calcol = 2) Then
            ' Mirror of the branch above for the minimum-dimension mode. When the button changes
            ' state, checking it raises rb_calcola_dimensioni_CheckedChanged, which sets
            ' nerv_calcol to 2 and loads the resistance classes.
            rb_calcola_dimensioni.Checked = True
            gb_calcola_dimensioni.Enabled = True
            rb_calcola_resist.Checked = False
            gb_calcola_resist.Enabled = False
            ' Re-selecting nerv_rminut runs cb_rei_partenza_SelectedIndexChanged, which stores the
            ' same index and empties the dimension results, so the form opens with no dimension
            ' result shown.
            CaricaRminuti()
        End If

        'Fine inizializzazione
        b_eventoff = False

        'Aggiorno i controlli
        AggiornaControlli()

    End Sub

    ''' <summary>
    ''' Only these three values are saved. The selected indices nerv_ba_hsa_sa and nerv_ba_hsa_lv,
    ''' and nerv_rminut, are written by the combo and Calcola handlers but are not part of the
    ''' backup.
    ''' </summary>
    Private Sub backup_crea()

        ' Plain copies of two Integers and a String reference. Strings are immutable, so a later
        ' assignment of a new description to nerv_descri cannot alter this copy.
        bk_nerv_calcol = nerv_calcol
        bk_nerv_descri = nerv_descri
        bk_nerv_tipolo = nerv_tipolo

    End Sub

    ''' <summary>
    ''' Puts back the three values captured when the form loaded.
    ''' </summary>
    Private Sub backup_ripristina()

        ' The controls are not refreshed from the restored values, because Annulla_Click closes
        ' the form straight after this call.
        nerv_calcol = bk_nerv_calcol
        nerv_descri = bk_nerv_descri
        nerv_tipolo = bk_nerv_tipolo

    End Sub

    ''' <summary>
    ''' Rewrites txt_descri from nerv_descri with b_eventoff set, so the TextChanged handler does
    ''' not check text set by code. Any error mark on the box is cleared at the same time.
    ''' </summary>
    Public Sub AggiornaControlli()

        ' Assigning Text below raises TextChanged synchronously, before the next line runs. With
        ' the flag set, txt_descri_TextChanged returns at once, so it neither stores the text
        ' again nor marks an empty description as an error.
        b_eventoff = True

        ' txt_descri
        txt_descri.Text = nerv_descri
        ' An empty message removes the ErrorProvider icon. This also clears a "Testo non
        ' inserito!" mark left after the user blanked the box.
        Err_Prov.SetError(txt_descri, "")

        'Ripristino evento modificato
        b_eventoff = False

    End Sub

    ''' <summary>
    ''' Stores the typed description in nerv_descri. Empty text is flagged and not stored, so
    ''' nerv_descri keeps its last non-empty value.
    ''' </summary>
    Private Sub txt_descri_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_descri.TextChanged

        ' AggiornaControlli sets the flag while it writes the box, so text written by code is
        ' neither validated nor stored here.
        If b_eventoff Then Exit Sub

        ' The mark from the previous keystroke is cleared first, so any mark shown after this
        ' handler belongs to the current text.
        Err_Prov.SetError(txt_descri, "")

        Dim oNuovoValore As String

        ' Only the read of Text is guarded. If it throws, the exception message is shown on the
        ' box and nerv_descri keeps its last value.
        Try

            oNuovoValore = txt_descri.Text

        Catch ex As Exception

            ' The typed text stays in the control but is not stored. The next keystroke clears
            ' this mark again at the top of the handler.
            Err_Prov.SetError(txt_descri, "Testo non adatto perchè:" & ex.Message)
            Exit Sub

        End Try

        ' On empty text the error mark stays until the box is left. The Leave handler then writes
        ' the stored description back into the box.
        If (oNuovoValore = "") Then
            ' Example: deleting every character of "Solaio A" raises this mark while nerv_descri
            ' still holds "Solaio A". Conferma or Relazione would then still use "Solaio A".
            Err_Prov.SetError(txt_descri, "Testo non inserito!")
            Exit Sub
        End If

        ' No trimming is done, so text made only of spaces passes the empty check above and is
        ' stored as the description.
        nerv_descri = oNuovoValore

    End Sub

    ''' <summary>
    ''' Refreshing on leave replaces a blank entry with the last accepted description and clears its
    ''' error mark.
    ''' </summary>
    Private Sub txt_descri_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_descri.Leave
        ' Leave fires whenever focus moves out of the box, including after valid input. In that
        ' case this only rewrites the same text, without raising validation, and clears any mark.
        AggiornaControlli()
    End Sub


    ''' <summary>
    ''' This also runs when the button is unchecked; in that case nerv_tipolo is left alone and the
    ''' list is reloaded for its current value. Both result boxes are cleared because they were
    ''' computed for the other support type.
    ''' </summary>
    Private Sub rb_sempl_appog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_sempl_appog.CheckedChanged
        ' nerv_tipolo is assigned only on a check. On an uncheck it is left as it is, and the
        ' handler of the button being checked writes the new type. Both handlers still reload the
        ' list.
        If rb_sempl_appog.Checked Then nerv_tipolo = 1
        ' Rebuilds the rib list for the current nerv_tipolo and re-selects that type's stored
        ' index. The selection handler then refreshes txt_dim_partenza.
        CaricaDimensioni()
        ' Clears the resistance result directly, because the selection handler only does so when a
        ' selection event is actually raised.
        txt_rei_arrivo.Text = ""
        ' Removes the listed rib pairs. Together with txt_dim_arrivo, this takes back a
        ' minimum-dimension result that was computed for the previous support type.
        cb_dim_arrivo.Items.Clear()
        txt_dim_arrivo.Text = ""
    End Sub

    ''' <summary>
    ''' Same as rb_sempl_appog_CheckedChanged, for nerv_tipolo = 2.
    ''' </summary>
    Private Sub rb_lato_vincol_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_lato_vincol.CheckedChanged
        ' Mirror of rb_sempl_appog_CheckedChanged. Only a check writes 2; an uncheck keeps the
        ' current nerv_tipolo and just reloads the list for it.
        If rb_lato_vincol.Checked Then nerv_tipolo = 2
        ' Loads the fourteen restrained-edge entries and re-selects nerv_ba_hsa_lv, which is kept
        ' apart from the simply supported index.
        CaricaDimensioni()
        txt_rei_arrivo.Text = ""
        cb_dim_arrivo.Items.Clear()
        txt_dim_arrivo.Text = ""
    End Sub

    ''' <summary>
    ''' When a rib entry is stored, reloading the list selects it again, and
    ''' cb_dim_partenza_SelectedIndexChanged then clears txt_rei_arrivo. A resistance shown before
    ''' the mode switch is not kept.
    ''' </summary>
    Private Sub rb_calcola_resist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_resist.CheckedChanged
        ' An uncheck does nothing here. The handler of the mode being checked switches the group
        ' boxes and writes nerv_calcol.
        If rb_calcola_resist.Checked Then
            ' The same enabled state that PiastreNervate_Load sets when nerv_calcol is 1.
            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False
            ' nerv_calcol decides which section CreaRelazione writes, so switching mode changes
            ' the report even before Calcola is pressed again.
            nerv_calcol = 1
            ' Reloading re-selects the stored rib entry for the current support type, so the
            ' choice made before switching to the other mode comes back.
            CaricaDimensioni()
        End If
    End Sub

    ''' <summary>
    ''' CaricaRminuti re-selects nerv_rminut, so cb_rei_partenza_SelectedIndexChanged clears any
    ''' earlier minimum-dimension result. Both modes write nerv_rminut, so the preselected class is
    ''' the last one set in either mode.
    ''' </summary>
    Private Sub rb_calcola_dimensioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_dimensioni.CheckedChanged
        ' An uncheck does nothing here. rb_calcola_resist_CheckedChanged handles the switch back.
        If rb_calcola_dimensioni.Checked Then
            ' The same enabled state that PiastreNervate_Load sets when nerv_calcol is 2.
            gb_calcola_resist.Enabled = False
            gb_calcola_dimensioni.Enabled = True
            ' With 2, CreaRelazione reports the required class and every matching rib pair instead
            ' of a single chosen pair.
            nerv_calcol = 2
            CaricaRminuti()
        End If
    End Sub


    ''' <summary>
    ''' Fills the rib b/a list for the current support type. The same tables are repeated in
    ''' cb_dim_partenza_SelectedIndexChanged, bt_calcola1_Click, bt_calcola2_Click and
    ''' CreaRelazione, so an entry changed here has to be changed in all of them.
    ''' </summary>
    Public Sub CaricaDimensioni()

        ' With nerv_tipolo other than 1 or 2 neither branch runs, and cb_dim_partenza keeps
        ' whatever items it already had.
        If (nerv_tipolo = 1) Then

            'carica dimensioni appoggiata
            cb_dim_partenza.Items.Clear()
            ' BeginUpdate stops the box from redrawing until EndUpdate, so the sixteen additions
            ' paint only once.
            cb_dim_partenza.BeginUpdate()
            ' Each entry's position must equal the value of the matching nervate_b_a_hs_a_sa
            ' member, because the selected index is stored in nerv_ba_hsa_sa and compared with
            ' those members. Entries are grouped by flange row: four for 80/10, then three each
            ' for 100/15, 120/20, 150/30 and 175/40.
            cb_dim_partenza.Items.Add("80/15 [mm]")
            ' Indices 1 to 3 share the 80/10 flange row with index 0, but bt_calcola1_Click gives
            ' them R060 instead of R030.
            cb_dim_partenza.Items.Add("100/35 [mm]")
            cb_dim_partenza.Items.Add("120/25 [mm]")
            cb_dim_partenza.Items.Add("200/15 [mm]")
            ' Index 4 is the first entry of the 100/15 flange row.
            cb_dim_partenza.Items.Add("120/45 [mm]")
            cb_dim_partenza.Items.Add("160/40 [mm]")
            cb_dim_partenza.Items.Add("250/30 [mm]")
            ' Index 7 is the first entry of the 120/20 flange row.
            cb_dim_partenza.Items.Add("160/60 [mm]")
            cb_dim_partenza.Items.Add("190/55 [mm]")
            cb_dim_partenza.Items.Add("300/40 [mm]")
            ' Index 10 is the first entry of the 150/30 flange row.
            cb_dim_partenza.Items.Add("220/75 [mm]")
            cb_dim_partenza.Items.Add("260/70 [mm]")
            cb_dim_partenza.Items.Add("410/60 [mm]")
            ' Index 13 is the first entry of the 175/40 flange row. The list ends at index 15.
            cb_dim_partenza.Items.Add("280/90 [mm]")
            cb_dim_partenza.Items.Add("350/75 [mm]")
            cb_dim_partenza.Items.Add("500/70 [mm]")
            ' nerv_ba_hsa_sa must be -1 or 0 to 15 here, or setting SelectedIndex throws. Setting
            ' it raises SelectedIndexChanged even inside BeginUpdate, and that handler writes the
            ' index back and fills txt_dim_partenza.
            cb_dim_partenza.SelectedIndex = nerv_ba_hsa_sa
            ' Drawing resumes after the selection is set, so the box shows the re-selected entry
            ' straight away.
            cb_dim_partenza.EndUpdate()

        ElseIf (nerv_tipolo = 2) Then

            'carica dimensioni a lato vincolato
            cb_dim_partenza.Items.Clear()
            ' Restrained-edge list: fourteen entries, at indices 0 to 13.
            cb_dim_partenza.BeginUpdate()
            ' Positions must match nervate_b_a_hs_a_lv in the same way. The groups here are four
            ' entries for 80/10, three each for 100/15 and 120/20, then two each for 150/30 and
            ' 175/40.
            cb_dim_partenza.Items.Add("80/10 [mm]")
            ' Indices 1 to 3 give R060 in bt_calcola1_Click, while index 0 alone gives R030.
            cb_dim_partenza.Items.Add("100/25 [mm]")
            cb_dim_partenza.Items.Add("120/15 [mm]")
            cb_dim_partenza.Items.Add("200/10 [mm]")
            ' Index 4 is the first entry of the 100/15 flange row.
            cb_dim_partenza.Items.Add("120/35 [mm]")
            cb_dim_partenza.Items.Add("160/25 [mm]")
            cb_dim_partenza.Items.Add("250/15 [mm]")
            ' Index 7 is the first entry of the 120/20 flange row.
            cb_dim_partenza.Items.Add("160/45 [mm]")
            cb_dim_partenza.Items.Add("190/40 [mm]")
            cb_dim_partenza.Items.Add("300/30 [mm]")
            ' Index 10 is the first of only two 150/30 entries.
            cb_dim_partenza.Items.Add("310/60 [mm]")
            cb_dim_partenza.Items.Add("600/50 [mm]")
            ' Index 12 is the first of the two 175/40 entries.
            cb_dim_partenza.Items.Add("450/70 [mm]")
            cb_dim_partenza.Items.Add("700/60 [mm]")
            ' nerv_ba_hsa_lv must be -1 or 0 to 13 here, or setting SelectedIndex throws.
            cb_dim_partenza.SelectedIndex = nerv_ba_hsa_lv
            cb_dim_partenza.EndUpdate()

        End If

    End Sub

    ''' <summary>
    ''' Lists the six resistance classes. Their positions must equal the values of Resistenza.R030
    ''' to Resistenza.R240, because the selected index is stored directly as nerv_rminut and
    ''' compared with those members.
    ''' </summary>
    Public Sub CaricaRminuti()

        'carica i minuti a resistenza
        cb_rei_partenza.Items.Clear()
        ' Index 0 is 30 minutes and index 5 is 240 minutes, in ascending order, matching the six
        ' classes that bt_calcola1_Click can produce.
        cb_rei_partenza.BeginUpdate()
        cb_rei_partenza.Items.Add("30 minuti")
        cb_rei_partenza.Items.Add("60 minuti")
        cb_rei_partenza.Items.Add("90 minuti")
        cb_rei_partenza.Items.Add("120 minuti")
        cb_rei_partenza.Items.Add("180 minuti")
        cb_rei_partenza.Items.Add("240 minuti")
        ' nerv_rminut must be -1 or 0 to 5 here, or setting SelectedIndex throws. It may hold a
        ' value written by bt_calcola1_Click, so a resistance found in the other mode shows up
        ' preselected.
        cb_rei_partenza.SelectedIndex = nerv_rminut
        ' Drawing resumes after the selection, as in CaricaDimensioni.
        cb_rei_partenza.EndUpdate()

    End Sub

    ''' <summary>
    ''' Stores the rib selection in the index for the current support type and shows the flange hs/a
    ''' row that goes with it. For example, the simply supported entry "160/40 [mm]" is index 5 and
    ''' shows "100mm/15mm". With no selection (-1) no case matches, and the flange box keeps its old
    ''' text.
    ''' </summary>
    Private Sub cb_dim_partenza_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_dim_partenza.SelectedIndexChanged

        ' With nerv_tipolo other than 1 or 2 no index is stored and the flange box is left alone;
        ' only the resistance box below is cleared.
        If (nerv_tipolo = 1) Then

            ' An empty list or no selection stores -1. CaricaDimensioni can re-select -1 later
            ' without error.
            nerv_ba_hsa_sa = cb_dim_partenza.SelectedIndex

            Select Case nerv_ba_hsa_sa
                ' Indices 0 to 3 all show the 80/10 flange row.
                Case nervate_b_a_hs_a_sa.b080_a15_hs080_a10
                    txt_dim_partenza.Text = "80mm/10mm"
                Case nervate_b_a_hs_a_sa.b100_a35_hs080_a10
                    txt_dim_partenza.Text = "80mm/10mm"
                Case nervate_b_a_hs_a_sa.b120_a25_hs080_a10
                    txt_dim_partenza.Text = "80mm/10mm"
                Case nervate_b_a_hs_a_sa.b200_a15_hs080_a10
                    txt_dim_partenza.Text = "80mm/10mm"
                ' Indices 4 to 6 show the 100/15 flange row.
                Case nervate_b_a_hs_a_sa.b120_a45_hs100_a15
                    txt_dim_partenza.Text = "100mm/15mm"
                Case nervate_b_a_hs_a_sa.b160_a40_hs100_a15
                    txt_dim_partenza.Text = "100mm/15mm"
                Case nervate_b_a_hs_a_sa.b250_a30_hs100_a15
                    txt_dim_partenza.Text = "100mm/15mm"
                ' Indices 7 to 9 show the 120/20 flange row.
                Case nervate_b_a_hs_a_sa.b160_a60_hs120_a20
                    txt_dim_partenza.Text = "120mm/20mm"
                Case nervate_b_a_hs_a_sa.b190_a55_hs120_a20
                    txt_dim_partenza.Text = "120mm/20mm"
                Case nervate_b_a_hs_a_sa.b300_a40_hs120_a20
                    txt_dim_partenza.Text = "120mm/20mm"
                ' Indices 10 to 12 show the 150/30 flange row.
                Case nervate_b_a_hs_a_sa.b220_a75_hs150_a30
                    txt_dim_partenza.Text = "150mm/30mm"
                Case nervate_b_a_hs_a_sa.b260_a70_hs150_a30
                    txt_dim_partenza.Text = "150mm/30mm"
                Case nervate_b_a_hs_a_sa.b410_a60_hs150_a30
                    txt_dim_partenza.Text = "150mm/30mm"
                ' Indices 13 to 15 show the 175/40 flange row.
                Case nervate_b_a_hs_a_sa.b280_a90_hs175_a40
                    txt_dim_partenza.Text = "175mm/40mm"
                Case nervate_b_a_hs_a_sa.b350_a75_hs175_a40
                    txt_dim_partenza.Text = "175mm/40mm"
                Case nervate_b_a_hs_a_sa.b500_a70_hs175_a40
                    txt_dim_partenza.Text = "175mm/40mm"
            End Select

        ElseIf (nerv_tipolo = 2) Then

            ' Only the restrained-edge index is written. The simply supported index keeps its
            ' value, so switching the support type back re-selects the older choice for that type.
            nerv_ba_hsa_lv = cb_dim_partenza.SelectedIndex

            Select Case nerv_ba_hsa_lv
                ' Indices 0 to 3 show the 80/10 flange row.
                Case nervate_b_a_hs_a_lv.b080_a10_hs080_a10
                    txt_dim_partenza.Text = "80mm/10mm"
                Case nervate_b_a_hs_a_lv.b100_a25_hs080_a10
                    txt_dim_partenza.Text = "80mm/10mm"
                Case nervate_b_a_hs_a_lv.b120_a15_hs080_a10
                    txt_dim_partenza.Text = "80mm/10mm"
                Case nervate_b_a_hs_a_lv.b200_a10_hs080_a10
                    txt_dim_partenza.Text = "80mm/10mm"
                ' Indices 4 to 6 show the 100/15 flange row.
                Case nervate_b_a_hs_a_lv.b120_a35_hs100_a15
                    txt_dim_partenza.Text = "100mm/15mm"
                Case nervate_b_a_hs_a_lv.b160_a25_hs100_a15
                    txt_dim_partenza.Text = "100mm/15mm"
                Case nervate_b_a_hs_a_lv.b250_a15_hs100_a15
                    txt_dim_partenza.Text = "100mm/15mm"
                ' Indices 7 to 9 show the 120/20 flange row.
                Case nervate_b_a_hs_a_lv.b160_a45_hs120_a20
                    txt_dim_partenza.Text = "120mm/20mm"
                Case nervate_b_a_hs_a_lv.b190_a40_hs120_a20
                    txt_dim_partenza.Text = "120mm/20mm"
                Case nervate_b_a_hs_a_lv.b300_a30_hs120_a20
                    txt_dim_partenza.Text = "120mm/20mm"
                ' Indices 10 and 11 show the 150/30 flange row.
                Case nervate_b_a_hs_a_lv.b310_a60_hs150_a30
                    txt_dim_partenza.Text = "150mm/30mm"
                Case nervate_b_a_hs_a_lv.b600_a50_hs150_a30
                    txt_dim_partenza.Text = "150mm/30mm"
                ' Indices 12 and 13 show the 175/40 flange row.
                Case nervate_b_a_hs_a_lv.b450_a70_hs175_a40
                    txt_dim_partenza.Text = "175mm/40mm"
                Case nervate_b_a_hs_a_lv.b700_a60_hs175_a40
                    txt_dim_partenza.Text = "175mm/40mm"
            End Select

        End If

        ' The shown resistance belonged to the previous selection, so it is cleared until Calcola
        ' is pressed again.
        txt_rei_arrivo.Text = ""

    End Sub

    ''' <summary>
    ''' Looks up the resistance class for the stored rib selection. Within a flange row every rib
    ''' entry gives the same class, except the 80/10 row: its first entry gives R030 and the other
    ''' three give R060. Example: with at least one restrained edge, "600/50 [mm]" (index 11) gives
    ''' R180.
    ''' </summary>
    Private Sub bt_calcola1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola1.Click

        ' Reads the index stored by cb_dim_partenza_SelectedIndexChanged, not the combo itself.
        ' With nerv_tipolo other than 1 or 2 no lookup runs and nerv_rminut is left as it was.
        If (nerv_tipolo = 1) Then
            Select Case nerv_ba_hsa_sa
                ' Index 0 is the only simply supported entry that gives R030.
                Case nervate_b_a_hs_a_sa.b080_a15_hs080_a10
                    nerv_rminut = Resistenza.R030
                ' Indices 1 to 3 give R060.
                Case nervate_b_a_hs_a_sa.b100_a35_hs080_a10
                    nerv_rminut = Resistenza.R060
                Case nervate_b_a_hs_a_sa.b120_a25_hs080_a10
                    nerv_rminut = Resistenza.R060
                Case nervate_b_a_hs_a_sa.b200_a15_hs080_a10
                    nerv_rminut = Resistenza.R060
                ' Indices 4 to 6 give R090.
                Case nervate_b_a_hs_a_sa.b120_a45_hs100_a15
                    nerv_rminut = Resistenza.R090
                Case nervate_b_a_hs_a_sa.b160_a40_hs100_a15
                    nerv_rminut = Resistenza.R090
                Case nervate_b_a_hs_a_sa.b250_a30_hs100_a15
                    nerv_rminut = Resistenza.R090
                ' Indices 7 to 9 give R120.
                Case nervate_b_a_hs_a_sa.b160_a60_hs120_a20
                    nerv_rminut = Resistenza.R120
                Case nervate_b_a_hs_a_sa.b190_a55_hs120_a20
                    nerv_rminut = Resistenza.R120
                Case nervate_b_a_hs_a_sa.b300_a40_hs120_a20
                    nerv_rminut = Resistenza.R120
                ' Indices 10 to 12 give R180.
                Case nervate_b_a_hs_a_sa.b220_a75_hs150_a30
                    nerv_rminut = Resistenza.R180
                Case nervate_b_a_hs_a_sa.b260_a70_hs150_a30
                    nerv_rminut = Resistenza.R180
                Case nervate_b_a_hs_a_sa.b410_a60_hs150_a30
                    nerv_rminut = Resistenza.R180
                ' Indices 13 to 15 give R240. Example: "350/75 [mm]" is index 14 and is shown as
                ' 240 minuti.
                Case nervate_b_a_hs_a_sa.b280_a90_hs175_a40
                    nerv_rminut = Resistenza.R240
                Case nervate_b_a_hs_a_sa.b350_a75_hs175_a40
                    nerv_rminut = Resistenza.R240
                Case nervate_b_a_hs_a_sa.b500_a70_hs175_a40
                    nerv_rminut = Resistenza.R240
            End Select
        ElseIf (nerv_tipolo = 2) Then
            ' Restrained-edge lookup. Index 0 gives R030, 1 to 3 give R060, 4 to 6 give R090, 7 to
            ' 9 give R120, 10 and 11 give R180, and 12 and 13 give R240.
            Select Case nerv_ba_hsa_lv
                Case nervate_b_a_hs_a_lv.b080_a10_hs080_a10
                    nerv_rminut = Resistenza.R030
                Case nervate_b_a_hs_a_lv.b100_a25_hs080_a10
                    nerv_rminut = Resistenza.R060
                Case nervate_b_a_hs_a_lv.b120_a15_hs080_a10
                    nerv_rminut = Resistenza.R060
                Case nervate_b_a_hs_a_lv.b200_a10_hs080_a10
                    nerv_rminut = Resistenza.R060
                Case nervate_b_a_hs_a_lv.b120_a35_hs100_a15
                    nerv_rminut = Resistenza.R090
                Case nervate_b_a_hs_a_lv.b160_a25_hs100_a15
                    nerv_rminut = Resistenza.R090
                Case nervate_b_a_hs_a_lv.b250_a15_hs100_a15
                    nerv_rminut = Resistenza.R090
                Case nervate_b_a_hs_a_lv.b160_a45_hs120_a20
                    nerv_rminut = Resistenza.R120
                Case nervate_b_a_hs_a_lv.b190_a40_hs120_a20
                    nerv_rminut = Resistenza.R120
                Case nervate_b_a_hs_a_lv.b300_a30_hs120_a20
                    nerv_rminut = Resistenza.R120
                Case nervate_b_a_hs_a_lv.b310_a60_hs150_a30
                    nerv_rminut = Resistenza.R180
                Case nervate_b_a_hs_a_lv.b600_a50_hs150_a30
                    nerv_rminut = Resistenza.R180
                ' Example: "700/60 [mm]" is index 13 and gives R240, shown as 240 minuti.
                Case nervate_b_a_hs_a_lv.b450_a70_hs175_a40
                    nerv_rminut = Resistenza.R240
                Case nervate_b_a_hs_a_lv.b700_a60_hs175_a40
                    nerv_rminut = Resistenza.R240
            End Select
        End If

        ' If the stored index matched no case above, nerv_rminut keeps its earlier value and that
        ' value is what gets displayed.
        Select Case nerv_rminut
            ' When nerv_rminut matches none of the six classes, no text is written and the box
            ' keeps what it held. After a new rib selection that text is empty.
            Case Resistenza.R030
                txt_rei_arrivo.Text = "30 minuti"
            Case Resistenza.R060
                txt_rei_arrivo.Text = "60 minuti"
            Case Resistenza.R090
                txt_rei_arrivo.Text = "90 minuti"
            Case Resistenza.R120
                txt_rei_arrivo.Text = "120 minuti"
            Case Resistenza.R180
                txt_rei_arrivo.Text = "180 minuti"
            Case Resistenza.R240
                txt_rei_arrivo.Text = "240 minuti"
        End Select

    End Sub

    ''' <summary>
    ''' The index stored here is also the resistance that CreaRelazione reports in this mode.
    ''' Earlier dimension results are cleared because they belonged to another class.
    ''' </summary>
    Private Sub cb_rei_partenza_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_rei_partenza.SelectedIndexChanged
        ' The position is the class, from 0 for R030 up to 5 for R240. With no selection -1 is
        ' stored, and bt_calcola2_Click then lists nothing for it.
        nerv_rminut = cb_rei_partenza.SelectedIndex
        ' Clears both the flange text and the listed pairs, so a dimension result for the new
        ' class appears only after bt_calcola2_Click.
        txt_dim_arrivo.Text = ""
        cb_dim_arrivo.Items.Clear()
    End Sub

    ''' <summary>
    ''' Lists every rib b/a pair of the chosen class, preselects the first, and shows the one flange
    ''' row for that class. For example, simply supported R120 gives 160/60, 190/55 and 300/40 with
    ''' flange 120mm/20mm. These pairs must match the class groups in bt_calcola1_Click. The report
    ''' lists all pairs of the class, whichever entry is selected here.
    ''' </summary>
    Private Sub bt_calcola2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola2.Click

        ' Reads nerv_rminut as stored by cb_rei_partenza_SelectedIndexChanged. With nerv_tipolo
        ' other than 1 or 2 neither table is used and the result controls stay as they are.
        If (nerv_tipolo = 1) Then

            ' With any other nerv_rminut nothing is loaded, so Conferma and Relazione see no
            ' result from this mode.
            Select Case nerv_rminut
                ' R030 has a single simply supported pair: rib 80/15 with flange 80/10.
                Case Resistenza.R030
                    'carica le dimensioni
                    cb_dim_arrivo.Items.Clear()
                    ' Each case clears the list, refills it between BeginUpdate and EndUpdate and
                    ' selects entry 0. The first pair, which has the smallest b in every list
                    ' here, is the one shown in the combo.
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("80/15 [mm]")
                    ' This class has a single pair, so only one entry is listed.
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    ' The flange row is the same for every pair in a class, so one text box holds
                    ' it whichever pair is selected.
                    txt_dim_arrivo.Text = "80mm/10mm"
                ' The three R060 pairs are indices 1 to 3 of the simply supported rib list, in the
                ' same order.
                Case Resistenza.R060
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("100/35 [mm]")
                    cb_dim_arrivo.Items.Add("120/25 [mm]")
                    cb_dim_arrivo.Items.Add("200/15 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "80mm/10mm"
                ' The R090 pairs are rib indices 4 to 6.
                Case Resistenza.R090
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("120/45 [mm]")
                    cb_dim_arrivo.Items.Add("160/40 [mm]")
                    cb_dim_arrivo.Items.Add("250/30 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "100mm/15mm"
                ' The R120 pairs are rib indices 7 to 9.
                Case Resistenza.R120
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("160/60 [mm]")
                    cb_dim_arrivo.Items.Add("190/55 [mm]")
                    cb_dim_arrivo.Items.Add("300/40 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "120mm/20mm"
                ' The R180 pairs are rib indices 10 to 12.
                Case Resistenza.R180
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("220/75 [mm]")
                    cb_dim_arrivo.Items.Add("260/70 [mm]")
                    cb_dim_arrivo.Items.Add("410/60 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "150mm/30mm"
                ' The R240 pairs are rib indices 13 to 15.
                Case Resistenza.R240
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("280/90 [mm]")
                    cb_dim_arrivo.Items.Add("350/75 [mm]")
                    cb_dim_arrivo.Items.Add("500/70 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "175mm/40mm"
            End Select

        ElseIf (nerv_tipolo = 2) Then

            ' Restrained-edge classes: one pair for R030, three each for R060 to R120, and two
            ' each for R180 and R240.
            Select Case nerv_rminut
                ' R030 lists only rib 80/10, with flange 80/10.
                Case Resistenza.R030
                    'carica le dimensioni
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("80/10 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "80mm/10mm"
                Case Resistenza.R060
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("100/25 [mm]")
                    cb_dim_arrivo.Items.Add("120/15 [mm]")
                    cb_dim_arrivo.Items.Add("200/10 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "80mm/10mm"
                Case Resistenza.R090
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("120/35 [mm]")
                    cb_dim_arrivo.Items.Add("160/25 [mm]")
                    cb_dim_arrivo.Items.Add("250/15 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "100mm/15mm"
                Case Resistenza.R120
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("160/45 [mm]")
                    cb_dim_arrivo.Items.Add("190/40 [mm]")
                    cb_dim_arrivo.Items.Add("300/30 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "120mm/20mm"
                ' Only two pairs, rib indices 10 and 11 of the restrained-edge list.
                Case Resistenza.R180
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("310/60 [mm]")
                    cb_dim_arrivo.Items.Add("600/50 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "150mm/30mm"
                ' Two pairs, rib indices 12 and 13, both with flange 175/40.
                Case Resistenza.R240
                    cb_dim_arrivo.Items.Clear()
                    cb_dim_arrivo.BeginUpdate()
                    cb_dim_arrivo.Items.Add("450/70 [mm]")
                    cb_dim_arrivo.Items.Add("700/60 [mm]")
                    cb_dim_arrivo.SelectedIndex = 0
                    cb_dim_arrivo.EndUpdate()
                    txt_dim_arrivo.Text = "175mm/40mm"
            End Select

        End If

    End Sub

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' A result in either box counts, whichever mode is active. This handler never sets
        ' nerv_fatto to False, so an earlier True remains.
        If txt_rei_arrivo.Text <> "" Or cb_dim_arrivo.Text <> "" Then nerv_fatto = True
        ' Closing keeps every nerv_ value as last written. Only Annulla puts the snapshot back.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves nerv_fatto unchanged, so a True set by an earlier Conferma remains.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Closing with Annulla restores only the values saved in backup_crea.
        backup_ripristina()
        ' The form closes right after restoring and never shows the restored values.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tests the same two controls as Conferma_Click, so a result from either mode allows the
    ''' report.
    ''' </summary>
    Private Sub Relazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relazione.Click

        ' A report is produced only after one of the two calculations has filled a result box.
        If txt_rei_arrivo.Text <> "" Or cb_dim_arrivo.Text <> "" Then
            ' CreaRelazione is passed as the callback that builds the report.
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazione, True, True, String.Empty)
        Else
            ' Only a warning is shown: nothing is saved and the form stays open.
            MessageBox.Show("Occorre eseguire il calcolo!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Builds the report from the stored nerv_* values, not from the text shown in the dialog. Its
    ''' dimension and resistance figures repeat the tables of the Calcola handlers and must stay in
    ''' step with them.
    ''' </summary>
    Public Function CreaRelazione() As MideVan.RelRelazione

        Dim UMConv As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim UMOpz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim R As RelRelazione
        Dim ETit As RelETitolo
        Dim EPar As RelEParagrafo
        Dim rteso As RelTesto

        ' Root of the report. Every title and paragraph below receives R in its constructor.
        R = New RelRelazione
        ETit = New RelETitolo("Metodo tabellare per il calcolo della resistenza al fuoco secondo l'EN 1992-1-2: 2004", 1, R)
        ' Text goes into whichever paragraph EPar holds at the time. Each RelEParagrafo is given R
        ' when it is built and is not added to R anywhere else here. Paragraphs holding an empty
        ' string act as blank lines.
        EPar = New RelEParagrafo(R) : EPar.Inserisci("")

        ' nerv_descri is the last non-empty text accepted by txt_descri_TextChanged, or the value
        ' held when the form opened.
        EPar = New RelEParagrafo(R) : EPar.Inserisci("Descrizione caso: " & nerv_descri)
        EPar = New RelEParagrafo(R) : EPar.Inserisci("")

        ' The support-type phrase is appended to this same paragraph, so the sentence reads on.
        ' With nerv_tipolo other than 1 or 2 the text goes straight on to the criteria.
        EPar = New RelEParagrafo(R) : EPar.Inserisci("Il calcolo in esame riguarda una piastra nervata ")
        If (nerv_tipolo = 1) Then
            EPar.Inserisci("semplicemnte appoggiata ")
        ElseIf (nerv_tipolo = 2) Then
            EPar.Inserisci("con almeno un lato vincolato ")
        End If
        EPar.Inserisci("in cui deve essere verificato il criterio di capacità portante (R), di tenuta o di ")
        EPar.Inserisci("ermeticità (E) e di isolamento (I).")
        EPar = New RelEParagrafo(R) : EPar.Inserisci("")

        ' Mode 1 reports the single stored rib pair with its flange row and the REI found. Mode 2
        ' reports the required REI and every pair that meets it. Any other nerv_calcol leaves only
        ' the heading, the description and the closing text.
        If (nerv_calcol = 1) Then

            ' Mode 1 introduction: REI minutes derived from the rib and flange dimensions.
            EPar = New RelEParagrafo(R) : EPar.Inserisci("In base ai valori minimi di larghezza della costola b e della distaza ")
            EPar.Inserisci("assiale a delle barre di armatura nella costola, ai valori minimi di h")
            ' Suffixes such as "s", "1", "2" and "min" go into their own RelTesto, so only they
            ' take the ApicediSopra position while the base letter stays in the plain paragraph
            ' text.
            rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
            ' Inserting a RelTesto instead of a String keeps the Pedice-styled character inside
            ' the same paragraph as the plain text around it.
            EPar.Inserisci(rteso)
            EPar.Inserisci(", dato dalla somma dello spessore della piastra in calcestruzzo h")
            rteso = New RelTesto("1") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
            EPar.Inserisci(rteso)
            EPar.Inserisci(" e dello spessore del pavimento h")
            rteso = New RelTesto("2") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
            EPar.Inserisci(rteso)
            EPar.Inserisci(", e di a, distanza assiale delle barre principali nella flangia, ")
            EPar.Inserisci("sono stati calcolati i minuti di resistenza REI.")

            ' The rib data follow as separate paragraphs: first b with the "min" subscript, then
            ' a.
            EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati costola:")
            EPar = New RelEParagrafo(R) : EPar.Inserisci("b")
            rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
            EPar.Inserisci(rteso)
            ' The case below appends the b value, so this paragraph ends up as "b", subscript
            ' "min", " = " and the value.
            EPar.Inserisci(" = ")

            ' The figures printed for each case repeat the values in the member name. For example,
            ' b160_a40_hs100_a15 prints b = 160 mm, a = 40 mm, hs = 100 mm and a = 15 mm.
            If (nerv_tipolo = 1) Then
                ' Uses the stored simply supported index. With -1 or an unknown value no case
                ' runs, so the b paragraph ends after " = " and no flange data are written.
                Select Case nerv_ba_hsa_sa
                    Case nervate_b_a_hs_a_sa.b080_a15_hs080_a10
                        ' Each case finishes the b paragraph and then opens new paragraphs for a,
                        ' the "Dati flangia:" heading, hs and the flange a.
                        EPar.Inserisci("80 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        ' The hs line repeats the subscript pattern: a plain "h", an "s" RelTesto
                        ' set to Pedice, then the value.
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case nervate_b_a_hs_a_sa.b100_a35_hs080_a10
                        EPar.Inserisci("100 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 35 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case nervate_b_a_hs_a_sa.b120_a25_hs080_a10
                        EPar.Inserisci("120 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 25 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case nervate_b_a_hs_a_sa.b200_a15_hs080_a10
                        EPar.Inserisci("200 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    ' From here on the 100/15 flange row, which bt_calcola1_Click maps to R090.
                    Case nervate_b_a_hs_a_sa.b120_a45_hs100_a15
                        EPar.Inserisci("120 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 45 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 100 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                    Case nervate_b_a_hs_a_sa.b160_a40_hs100_a15
                        EPar.Inserisci("160 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 100 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                    Case nervate_b_a_hs_a_sa.b250_a30_hs100_a15
                        EPar.Inserisci("250 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 100 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                    ' The 120/20 flange row, mapped to R120.
                    Case nervate_b_a_hs_a_sa.b160_a60_hs120_a20
                        EPar.Inserisci("160 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 60 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 120 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 20 mm")
                    Case nervate_b_a_hs_a_sa.b190_a55_hs120_a20
                        EPar.Inserisci("190 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 55 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 120 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 20 mm")
                    Case nervate_b_a_hs_a_sa.b300_a40_hs120_a20
                        EPar.Inserisci("300 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 120 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 20 mm")
                    ' The 150/30 flange row, mapped to R180.
                    Case nervate_b_a_hs_a_sa.b220_a75_hs150_a30
                        EPar.Inserisci("220 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 75 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 150 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                    Case nervate_b_a_hs_a_sa.b260_a70_hs150_a30
                        EPar.Inserisci("260 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 70 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 150 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                    Case nervate_b_a_hs_a_sa.b410_a60_hs150_a30
                        EPar.Inserisci("410 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 60 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 150 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                    ' The 175/40 flange row, mapped to R240.
                    Case nervate_b_a_hs_a_sa.b280_a90_hs175_a40
                        EPar.Inserisci("280 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 90 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 175 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                    Case nervate_b_a_hs_a_sa.b350_a75_hs175_a40
                        EPar.Inserisci("350 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 75 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 175 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                    Case nervate_b_a_hs_a_sa.b500_a70_hs175_a40
                        EPar.Inserisci("500 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 70 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 175 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                End Select

            ElseIf (nerv_tipolo = 2) Then

                ' The restrained-edge index from cb_dim_partenza; the simply supported index is
                ' ignored here.
                Select Case nerv_ba_hsa_lv
                    ' Example: index 0 prints b = 80 mm, a = 10 mm, hs = 80 mm and a = 10 mm.
                    Case nervate_b_a_hs_a_lv.b080_a10_hs080_a10
                        EPar.Inserisci("80 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case nervate_b_a_hs_a_lv.b100_a25_hs080_a10
                        EPar.Inserisci("100 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 25 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case nervate_b_a_hs_a_lv.b120_a15_hs080_a10
                        EPar.Inserisci("120 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case nervate_b_a_hs_a_lv.b200_a10_hs080_a10
                        EPar.Inserisci("200 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case nervate_b_a_hs_a_lv.b120_a35_hs100_a15
                        EPar.Inserisci("120 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 35 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 100 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                    Case nervate_b_a_hs_a_lv.b160_a25_hs100_a15
                        EPar.Inserisci("160 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 25 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 100 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                    Case nervate_b_a_hs_a_lv.b250_a15_hs100_a15
                        EPar.Inserisci("250 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 100 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                    Case nervate_b_a_hs_a_lv.b160_a45_hs120_a20
                        EPar.Inserisci("160 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 45 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 120 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 20 mm")
                    Case nervate_b_a_hs_a_lv.b190_a40_hs120_a20
                        EPar.Inserisci("190 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 120 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 20 mm")
                    Case nervate_b_a_hs_a_lv.b300_a30_hs120_a20
                        EPar.Inserisci("300 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 120 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 20 mm")
                    ' The two 150/30 cases, indices 10 and 11.
                    Case nervate_b_a_hs_a_lv.b310_a60_hs150_a30
                        EPar.Inserisci("310 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 60 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 150 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                    Case nervate_b_a_hs_a_lv.b600_a50_hs150_a30
                        EPar.Inserisci("600 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 50 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 150 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                    ' The two 175/40 cases, indices 12 and 13.
                    Case nervate_b_a_hs_a_lv.b450_a70_hs175_a40
                        EPar.Inserisci("450 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 70 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 175 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                    Case nervate_b_a_hs_a_lv.b700_a60_hs175_a40
                        EPar.Inserisci("700 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 60 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("Dati flangia:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 175 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                End Select

            End If

            ' Blank paragraph between the dimension data and the result sentence.
            EPar = New RelEParagrafo(R) : EPar.Inserisci("")

            ' The Select below appends the class text to this paragraph.
            EPar = New RelEParagrafo(R) : EPar.Inserisci("La resistenza ricavata è REI = ")

            ' rteso is used after this Select exactly as it is left here, so nerv_rminut must
            ' match one of the six cases. Otherwise the last suffix object created above is made
            ' bold and inserted again.
            Select Case nerv_rminut
                ' The REI printed is nerv_rminut as last written, either by bt_calcola1_Click or
                ' by a selection in cb_rei_partenza. It is not derived again from the rib index
                ' here.
                Case Resistenza.R030
                    rteso = New RelTesto("30 minuti.")
                Case Resistenza.R060
                    rteso = New RelTesto("60 minuti.")
                Case Resistenza.R090
                    rteso = New RelTesto("90 minuti.")
                Case Resistenza.R120
                    rteso = New RelTesto("120 minuti.")
                Case Resistenza.R180
                    rteso = New RelTesto("180 minuti.")
                Case Resistenza.R240
                    rteso = New RelTesto("240 minuti.")
            End Select
            ' Bold is applied only to the class text after it has been chosen, so the lead-in
            ' stays plain.
            rteso.StileCrea() : rteso.Stile.Grassetto = True : EPar.Inserisci(rteso)

        ElseIf (nerv_calcol = 2) Then

            ' Mode 2 introduction: minimum dimensions derived from the REI minutes.
            EPar = New RelEParagrafo(R) : EPar.Inserisci("In base ai minuti di resistenza REI sono stati calcolati i valori minimi di larghezza ")
            EPar.Inserisci("della costola b e della distaza assiale a delle barre di armatura nella costola, ")
            EPar.Inserisci("i valori minimi di h")
            rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso)
            EPar.Inserisci(", dato dalla somma dello spessore della piastra in calcestruzzo h")
            rteso = New RelTesto("1") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso)
            EPar.Inserisci(" e dello spessore del pavimento h")
            rteso = New RelTesto("2") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso)
            EPar.Inserisci(", e di a, distanza assiale delle barre principali.")

            ' The required class is appended as plain text; unlike in mode 1 it is not bold.
            EPar = New RelEParagrafo(R) : EPar.Inserisci("La resistenza richiesta è di ")
            ' When nerv_rminut matches none of the six classes, the sentence ends after "di " with
            ' no value.
            Select Case nerv_rminut
                Case Resistenza.R030
                    EPar.Inserisci("30 minuti.")
                Case Resistenza.R060
                    EPar.Inserisci("60 minuti.")
                Case Resistenza.R090
                    EPar.Inserisci("90 minuti.")
                Case Resistenza.R120
                    EPar.Inserisci("120 minuti.")
                Case Resistenza.R180
                    EPar.Inserisci("180 minuti.")
                Case Resistenza.R240
                    EPar.Inserisci("240 minuti.")
            End Select

            EPar = New RelEParagrafo(R) : EPar.Inserisci("")
            ' Heading for the list of rib pairs.
            EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la costola sono:")
            ' The b value is appended to this paragraph by the case below. The case then starts
            ' new paragraphs for a and for the flange rows.
            EPar = New RelEParagrafo(R) : EPar.Inserisci("b")
            ' The "min" subscript after the base letter b, in the paragraph that the first pair
            ' completes.
            rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso)
            EPar.Inserisci(" = ")
            ' For each class, every rib b/a pair is printed in the same order as bt_calcola2_Click
            ' lists them, separated by blank paragraphs, and followed by the single flange row.
            ' Example: simply supported R090 prints 120/45, 160/40 and 250/30, then hs = 100 mm
            ' and a = 15 mm.
            If (nerv_tipolo = 1) Then
                ' Chooses the pairs by class, not by the rib index stored in nerv_ba_hsa_sa.
                Select Case nerv_rminut
                    ' R030 has a single pair, so no blank separator comes before the flange
                    ' heading.
                    Case Resistenza.R030
                        EPar.Inserisci("80 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case Resistenza.R060
                        ' The first pair completes the open b paragraph. Each later pair builds a
                        ' new b paragraph with its own "min" RelTesto.
                        EPar.Inserisci("100 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 35 mm")
                        ' Blank paragraph separating one pair from the next.
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("120 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 25 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("200 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                        ' A blank paragraph also follows the last pair, before the flange heading.
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        ' The flange of R060 is the same 80/10 row as that of R030.
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case Resistenza.R090
                        EPar.Inserisci("120 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 45 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("160 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("250 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 100 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                    Case Resistenza.R120
                        EPar.Inserisci("160 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 60 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("190 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 55 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("300 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 120 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 20 mm")
                    ' R180 prints 220/75, 260/70 and 410/60, then flange 150/30.
                    Case Resistenza.R180
                        EPar.Inserisci("220 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 75 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("260 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 70 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("410 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 60 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 150 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                    ' R240 prints 280/90, 350/75 and 500/70, then flange 175/40.
                    Case Resistenza.R240
                        EPar.Inserisci("280 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 90 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("350 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 75 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("500 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 70 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 175 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                End Select
            ElseIf (nerv_tipolo = 2) Then
                ' Restrained-edge pairs by class, in the order bt_calcola2_Click lists them.
                Select Case nerv_rminut
                    Case Resistenza.R030
                        ' R030 prints b = 80 mm and a = 10 mm, then flange 80/10.
                        EPar.Inserisci("80 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case Resistenza.R060
                        EPar.Inserisci("100 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 25 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("120 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("200 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 80 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 10 mm")
                    Case Resistenza.R090
                        EPar.Inserisci("120 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 35 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("160 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 25 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("250 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 100 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 15 mm")
                    Case Resistenza.R120
                        EPar.Inserisci("160 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 45 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("190 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("300 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 120 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 20 mm")
                    ' R180 has two pairs here, 310/60 and 600/50, so one blank separates them.
                    Case Resistenza.R180
                        EPar.Inserisci("310 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 60 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("600 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 50 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 150 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 30 mm")
                    ' R240 prints 450/70 and 700/60, then flange 175/40.
                    Case Resistenza.R240
                        EPar.Inserisci("450 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 70 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("b") : rteso = New RelTesto("min") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = ") : EPar.Inserisci("700 mm") : EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 60 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("I valori ottenuti per la flangia sono:")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("h") : rteso = New RelTesto("s") : rteso.StileCrea() : rteso.Stile.Posizione = RelStileTes.RelPosTesto.Pedice : EPar.Inserisci(rteso) : EPar.Inserisci(" = 175 mm")
                        EPar = New RelEParagrafo(R) : EPar.Inserisci("a = 40 mm")
                End Select
            End If

        End If

        ' Blank paragraph before the closing text, written in every mode.
        EPar = New RelEParagrafo(R) : EPar.Inserisci("")
        ' Created empty; the branch below appends the closing sentence for the support type.
        EPar = New RelEParagrafo(R)
        ' The cited table depends on the support type. With any other nerv_tipolo this closing
        ' paragraph stays empty.
        If (nerv_tipolo = 1) Then
            EPar.Inserisci("Tali valori sono stati ricavati dalla tabella 5.10 (Cap. 5.7) dell'EN 1992-1-2:2004.")
        ElseIf (nerv_tipolo = 2) Then
            EPar.Inserisci("Tali valori sono stati ricavati dalla tabella 5.11 (Cap. 5.7) dell'EN 1992-1-2:2004.")
        End If

        ' One paragraph style is registered and then applied through R by name, so the Nome set
        ' here and the name passed to ParApplicaStile must stay the same.
        Dim StilePar As RelStilePar
        ' The style is built only after every paragraph exists. It is registered in R.Stili and
        ' then applied by name.
        StilePar = New RelStilePar

        StilePar.Nome = "MideVan Paragrafo"
        ' Justified alignment for the report body.
        StilePar.Allineamento = RelStilePar.RelAllTesto.Giustificato
        ' CarTipo is set to Nome, so the font is chosen by the CarNome given next.
        StilePar.StileTesto.CarTipo = RelStileTes.RelCarTipo.Nome
        StilePar.StileTesto.CarNome = "Arial"
        StilePar.StileTesto.CarAltezza = 10
        ' Registering the style in R makes its name known before ParApplicaStile looks it up.
        R.Stili.StiParInserisci(StilePar)

        R.ParApplicaStile(StilePar.Nome)

        ' Returned to whatever invokes the callback passed in Relazione_Click.
        Return R

    End Function

End Class

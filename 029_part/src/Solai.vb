''' <summary>
''' A form for a tabular fire-resistance check of a solid slab: the user picks one-way or two-way,
''' and for two-way the minor or major side, then works in one of two modes. In the first mode
''' (sola_calcol = 1) a thickness/axis-distance pair chosen in cb_dim_partenza is turned into REI
''' minutes by bt_calcola1_Click. In the second mode (sola_calcol = 2) minutes chosen in cb_rminuti
''' are turned into the matching pair by Button3_Click. All inputs and results live in shared sola_*
''' variables declared elsewhere, which CreaRelazione later reads to build the report. The load step
''' snapshots a few of these variables so that Annulla can restore them, while Conferma keeps them.
''' </summary>
Public Class Solai
    ''' <summary>
    ''' Guard flag that is raised while code fills txt_descri, so that txt_descri_TextChanged
    ''' ignores changes it did not get from the user; the radio and combo handlers do not read it.
    ''' </summary>
    Dim b_eventoff As Boolean
    ''' <summary>
    ''' These snapshot fields are filled by backup_crea on load and copied back by backup_ripristina
    ''' on cancel; only the slab type, side choice and mode are covered, not the chosen sizes,
    ''' minutes or description.
    ''' </summary>
    Dim bk_sola_tipolo As Integer
    Dim bk_sola_lx_ly As Integer
    Dim bk_sola_calcol As Integer
    Dim bk_sola_descri As String

    ''' <summary>
    ''' Builds the form from the current shared state: slab type, then side, then mode, and each
    ''' mode fills only its own list. Setting Checked on a radio button here can also run its
    ''' CheckedChanged handler, which writes the same value back, clears the result boxes and
    ''' reloads the size list.
    ''' </summary>
    Private Sub Solai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The snapshot must be taken before any control is set, because the radio handlers fired
        ' below already write to the shared variables.
        backup_crea()
        'imposto eventoff
        b_eventoff = True
        'carico le variabili di default
        If sola_tipolo = 1 Then
            rb_1direz.Checked = True
            pn_2direz.Enabled = False
        ElseIf sola_tipolo = 2 Then
            rb_2direz.Checked = True
            pn_2direz.Enabled = True
            ' The minor/major choice matters only for two-way slabs, so it is set only inside this
            ' branch.
            If sola_lx_ly = 1 Then
                rb_minore.Checked = True
            ElseIf sola_lx_ly = 2 Then
                rb_maggiore.Checked = True
            End If
        End If
        ' Both radio buttons and both group boxes are set explicitly, so the form opens with
        ' exactly one mode active even if the designer state differs.
        If sola_calcol = 1 Then
            rb_calcola_resist.Checked = True
            gb_calcola_resist.Enabled = True
            rb_calcola_dimensioni.Checked = False
            gb_calcola_dimensioni.Enabled = False
            ' In resistance mode only the size list is needed, so the minutes list is not filled
            ' here.
            CaricaDimensioni()
        ElseIf sola_calcol = 2 Then
            rb_calcola_dimensioni.Checked = True
            gb_calcola_dimensioni.Enabled = True
            rb_calcola_resist.Checked = False
            gb_calcola_resist.Enabled = False
            ' In dimension mode only the minutes list is filled; the size list stays empty until a
            ' direction or mode handler calls CaricaDimensioni.
            CaricaRminuti()
        End If
        'disattivo eventoff
        b_eventoff = False
        ' Copies sola_descri into the text box last, after the guard has been lowered again.
        AggiornaControlli()

    End Sub

    ''' <summary>
    ''' Saves slab type, side and mode so that a later cancel can undo changes made by the radio
    ''' handlers.
    ''' </summary>
    Private Sub backup_crea()
        bk_sola_tipolo = sola_tipolo
        bk_sola_lx_ly = sola_lx_ly
        bk_sola_calcol = sola_calcol
    End Sub
    ''' <summary>
    ''' Reverses backup_crea; the sizes, minutes and description changed in the meantime keep their
    ''' new values.
    ''' </summary>
    Private Sub backup_ripristina()
        sola_tipolo = bk_sola_tipolo
        sola_lx_ly = bk_sola_lx_ly
        sola_calcol = bk_sola_calcol
    End Sub

    ''' <summary>
    ''' Rewrites the description box from sola_descri with the guard raised, so the resulting
    ''' TextChanged event exits at once and cannot write the value back or flag an error.
    ''' </summary>
    Public Sub AggiornaControlli()
        'disattivo eventoff
        b_eventoff = True
        'descrizione
        txt_descri.Text = sola_descri
        ' Clears any error icon left from an earlier empty entry, since the box now shows a stored
        ' value again.
        Err_Prov.SetError(txt_descri, "")
        'riattivo eventoff
        b_eventoff = False
    End Sub
    ''' <summary>
    ''' Stores the description only when it is not empty. An empty box shows an error icon and
    ''' leaves sola_descri at its last non-empty value, so the report always receives the last
    ''' accepted text.
    ''' </summary>
    Private Sub txt_descri_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_descri.TextChanged
        If b_eventoff = True Then
            Exit Sub
        End If
        ' The error is cleared first so that a valid entry typed after an invalid one removes the
        ' icon.
        Err_Prov.SetError(txt_descri, "")
        Dim stringa As String
        Try
            stringa = txt_descri.Text
        Catch ex As Exception
            Err_Prov.SetError(txt_descri, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try
        ' Empty text is rejected before assignment; this keeps sola_descri from ever being set to
        ' an empty string by the user.
        If stringa = "" Then
            Err_Prov.SetError(txt_descri, "Testo non inserito!")
            Exit Sub
        End If
        ' Assigned on every accepted keystroke, not only when the box loses focus.
        sola_descri = stringa
    End Sub
    ''' <summary>
    ''' On leaving the box the shown text is replaced by sola_descri; for example, if the user
    ''' clears the box, the previous description reappears and the error icon goes away.
    ''' </summary>
    Private Sub txt_descri_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_descri.Leave
        AggiornaControlli()
    End Sub


    ''' <summary>
    ''' Choosing one-way stores type 1, locks the minor/major panel and drops both results, because
    ''' a result computed for another slab type no longer matches the inputs.
    ''' </summary>
    Private Sub rb_1direz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_1direz.CheckedChanged
        If rb_1direz.Checked = True Then
            sola_tipolo = 1
            pn_2direz.Enabled = False
            ' Emptying the result boxes also blocks Relazione_Click and keeps Conferma from
            ' setting sola_fatto until a new calculation runs.
            txt_rei_arrivo.Text = ""
            txt_dim_arrivo.Text = ""
            ' The size list is refilled with the one-way pairs and reselects the stored one-way
            ' index.
            CaricaDimensioni()
        End If
    End Sub

    ''' <summary>
    ''' Choosing two-way stores type 2 and unlocks the minor/major panel; the list that is loaded
    ''' then depends on the current sola_lx_ly.
    ''' </summary>
    Private Sub rb_2direz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_2direz.CheckedChanged
        If rb_2direz.Checked = True Then
            sola_tipolo = 2
            pn_2direz.Enabled = True
            txt_rei_arrivo.Text = ""
            txt_dim_arrivo.Text = ""
            CaricaDimensioni()

        End If
    End Sub

    ''' <summary>
    ''' Switching to the minor side selects the second table of size pairs, so both results are
    ''' cleared and the list is reloaded with that table.
    ''' </summary>
    Private Sub rb_minore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_minore.CheckedChanged
        If rb_minore.Checked = True Then
            sola_lx_ly = 1
            txt_rei_arrivo.Text = ""
            txt_dim_arrivo.Text = ""
            CaricaDimensioni()
        End If

    End Sub

    ''' <summary>
    ''' Same as the minor case, but for the major-side table (sola_lx_ly = 2).
    ''' </summary>
    Private Sub rb_maggiore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_maggiore.CheckedChanged
        If rb_maggiore.Checked = True Then
            sola_lx_ly = 2
            txt_rei_arrivo.Text = ""
            txt_dim_arrivo.Text = ""
            CaricaDimensioni()
        End If
    End Sub

    ''' <summary>
    ''' Entering resistance mode enables only its own group box. The results are not cleared here,
    ''' so a result from the other mode can remain on screen.
    ''' </summary>
    Private Sub rb_calcola_resist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_resist.CheckedChanged
        If rb_calcola_resist.Checked Then
            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False
            sola_calcol = 1
            ' The size list is reloaded because it may not have been filled if the form opened in
            ' dimension mode.
            CaricaDimensioni()
        End If
    End Sub

    ''' <summary>
    ''' Entering dimension mode enables only its own group box and fills the minutes list, which
    ''' reselects the stored sola_rminut.
    ''' </summary>
    Private Sub rb_calcola_dimensioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_dimensioni.CheckedChanged
        If rb_calcola_dimensioni.Checked Then
            gb_calcola_resist.Enabled = False
            gb_calcola_dimensioni.Enabled = True
            sola_calcol = 2
            CaricaRminuti()
        End If
    End Sub

    ''' <summary>
    ''' Stores the picked list position in the index variable of the active table; the code later
    ''' compares this index directly with enum members, so the list order must match those enum
    ''' values.
    ''' </summary>
    Private Sub cb_dim_partenza_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_dim_partenza.SelectedIndexChanged

        ' Exactly one of the three index variables is written; the other two keep their values for
        ' when the user switches back.
        If sola_tipolo = 1 Then
            sola_hs_a_1w = cb_dim_partenza.SelectedIndex
        ElseIf sola_tipolo = 2 Then
            If sola_lx_ly = 1 Then
                sola_hs_a_2wmin = cb_dim_partenza.SelectedIndex
            ElseIf sola_lx_ly = 2 Then
                sola_hs_a_2wmag = cb_dim_partenza.SelectedIndex
            End If
        End If
        ' Only the resistance result is cleared, because it was derived from the previous size
        ' choice.
        txt_rei_arrivo.Text = ""
    End Sub
    ''' <summary>
    ''' Fills cb_dim_partenza with the six thickness/axis-distance pairs of the active table and
    ''' reselects that table's stored index. The branch is chosen by slab type first: with type 1
    ''' the one-way table is used whatever sola_lx_ly holds, otherwise sola_lx_ly picks the minor or
    ''' major table.
    ''' </summary>
    Sub CaricaDimensioni()
        If sola_tipolo = 1 Then
            ' Clearing first keeps the list at exactly six items, so the stored index always maps
            ' to the same pair.
            cb_dim_partenza.Items.Clear()
            cb_dim_partenza.BeginUpdate()
            cb_dim_partenza.Items.Add("60/10 [mm]")
            cb_dim_partenza.Items.Add("80/20 [mm]")
            cb_dim_partenza.Items.Add("100/30 [mm]")
            cb_dim_partenza.Items.Add("120/40 [mm]")
            cb_dim_partenza.Items.Add("150/55 [mm]")
            cb_dim_partenza.Items.Add("175/65 [mm]")
            ' Setting SelectedIndex raises SelectedIndexChanged, which writes the same index back
            ' into sola_hs_a_1w and clears txt_rei_arrivo.
            cb_dim_partenza.SelectedIndex = sola_hs_a_1w
            cb_dim_partenza.EndUpdate()
        ElseIf sola_lx_ly = 1 Then
            cb_dim_partenza.Items.Clear()
            cb_dim_partenza.BeginUpdate()
            cb_dim_partenza.Items.Add("60/10 [mm]")
            cb_dim_partenza.Items.Add("80/10 [mm]")
            cb_dim_partenza.Items.Add("100/15 [mm]")
            cb_dim_partenza.Items.Add("120/20 [mm]")
            cb_dim_partenza.Items.Add("150/30 [mm]")
            cb_dim_partenza.Items.Add("175/40 [mm]")
            cb_dim_partenza.SelectedIndex = sola_hs_a_2wmin
            cb_dim_partenza.EndUpdate()
        ElseIf sola_lx_ly = 2 Then
            cb_dim_partenza.Items.Clear()
            cb_dim_partenza.BeginUpdate()
            cb_dim_partenza.Items.Add("60/10 [mm]")
            cb_dim_partenza.Items.Add("80/15 [mm]")
            cb_dim_partenza.Items.Add("100/20 [mm]")
            cb_dim_partenza.Items.Add("120/25 [mm]")
            cb_dim_partenza.Items.Add("150/40 [mm]")
            cb_dim_partenza.Items.Add("175/50 [mm]")
            cb_dim_partenza.SelectedIndex = sola_hs_a_2wmag
            cb_dim_partenza.EndUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Fills the six REI durations in ascending order and reselects sola_rminut;
    ''' cb_rminuti_SelectedIndexChanged stores the index back, so position 0 must match
    ''' Resistenza.R030 and position 5 must match Resistenza.R240.
    ''' </summary>
    Sub CaricaRminuti()
        cb_rminuti.Items.Clear()
        cb_rminuti.BeginUpdate()
        cb_rminuti.Items.Add("30 minuti")
        cb_rminuti.Items.Add("60 minuti")
        cb_rminuti.Items.Add("90 minuti")
        cb_rminuti.Items.Add("120 minuti")
        cb_rminuti.Items.Add("180 minuti")
        cb_rminuti.Items.Add("240 minuti")
        ' Selecting an item here also runs cb_rminuti_SelectedIndexChanged, which clears
        ' txt_dim_arrivo.
        cb_rminuti.SelectedIndex = sola_rminut
        cb_rminuti.EndUpdate()
    End Sub

    ''' <summary>
    ''' Resistance mode: looks up the stored size index of the active table and sets sola_rminut,
    ''' pairing the six entries in list order with R030 to R240. For example, a two-way slab, major
    ''' side, with "120/25 [mm]" selected gives hs120_a25, then R120, and the box shows "120
    ''' minuti".
    ''' </summary>
    Private Sub bt_calcola1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola1.Click
        'ricavo da hs e a la classe di resistenza
        If sola_tipolo = 1 Then
            Select Case sola_hs_a_1w
                Case solaio_hs_a_1way.hs060_a10
                    sola_rminut = Resistenza.R030
                Case solaio_hs_a_1way.hs080_a20
                    sola_rminut = Resistenza.R060
                Case solaio_hs_a_1way.hs100_a30
                    sola_rminut = Resistenza.R090
                Case solaio_hs_a_1way.hs120_a40
                    sola_rminut = Resistenza.R120
                Case solaio_hs_a_1way.hs150_a55
                    sola_rminut = Resistenza.R180
                Case solaio_hs_a_1way.hs175_a65
                    sola_rminut = Resistenza.R240
            End Select
        ElseIf sola_tipolo = 2 Then
            If sola_lx_ly = 1 Then
                Select Case sola_hs_a_2wmin
                    Case solaio_hs_a_2waymin.hs060_a10
                        sola_rminut = Resistenza.R030
                    Case solaio_hs_a_2waymin.hs080_a10
                        sola_rminut = Resistenza.R060
                    Case solaio_hs_a_2waymin.hs100_a15
                        sola_rminut = Resistenza.R090
                    Case solaio_hs_a_2waymin.hs120_a20
                        sola_rminut = Resistenza.R120
                    Case solaio_hs_a_2waymin.hs150_a30
                        sola_rminut = Resistenza.R180
                    Case solaio_hs_a_2waymin.hs175_a40
                        sola_rminut = Resistenza.R240
                End Select
            ElseIf sola_lx_ly = 2 Then
                Select Case sola_hs_a_2wmag
                    Case solaio_hs_a_2waymag.hs060_a10
                        sola_rminut = Resistenza.R030
                    Case solaio_hs_a_2waymag.hs080_a15
                        sola_rminut = Resistenza.R060
                    Case solaio_hs_a_2waymag.hs100_a20
                        sola_rminut = Resistenza.R090
                    Case solaio_hs_a_2waymag.hs120_a25
                        sola_rminut = Resistenza.R120
                    Case solaio_hs_a_2waymag.hs150_a40
                        sola_rminut = Resistenza.R180
                    Case solaio_hs_a_2waymag.hs175_a50
                        sola_rminut = Resistenza.R240
                End Select
            End If
        End If
        ' The display text comes from sola_rminut as just set, so it always matches the value
        ' CreaRelazione will print; if no case matched, the box keeps its old content.
        Select Case sola_rminut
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
    ''' Stores the list position as the minutes value and drops the dimension result, which was
    ''' derived from the old minutes.
    ''' </summary>
    Private Sub cb_rminuti_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_rminuti.SelectedIndexChanged
        sola_rminut = cb_rminuti.SelectedIndex
        txt_dim_arrivo.Text = ""
    End Sub

    ''' <summary>
    ''' Dimension mode: the inverse of bt_calcola1_Click. The stored minutes select one of six pairs
    ''' in the active table; the pair is shown and also written into that table's index variable, so
    ''' the report prints the computed size. For example, a one-way slab with "180 minuti" gives
    ''' R180, then "150mm/55mm" and hs150_a55.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If sola_tipolo = 1 Then
            Select Case sola_rminut
                Case Resistenza.R030
                    txt_dim_arrivo.Text = "60mm/10mm"
                    ' Only the shared index changes; cb_dim_partenza keeps its old selection until
                    ' it is reloaded.
                    sola_hs_a_1w = solaio_hs_a_1way.hs060_a10
                Case Resistenza.R060
                    txt_dim_arrivo.Text = "80mm/20mm"
                    sola_hs_a_1w = solaio_hs_a_1way.hs080_a20
                Case Resistenza.R090
                    txt_dim_arrivo.Text = "100mm/30mm"
                    sola_hs_a_1w = solaio_hs_a_1way.hs100_a30
                Case Resistenza.R120
                    txt_dim_arrivo.Text = "120mm/40mm"
                    sola_hs_a_1w = solaio_hs_a_1way.hs120_a40
                Case Resistenza.R180
                    txt_dim_arrivo.Text = "150mm/55mm"
                    sola_hs_a_1w = solaio_hs_a_1way.hs150_a55
                Case Resistenza.R240
                    txt_dim_arrivo.Text = "175mm/65mm"
                    sola_hs_a_1w = solaio_hs_a_1way.hs175_a65
            End Select
        ElseIf sola_tipolo = 2 Then
            ' For two-way slabs the same minutes give different pairs per side, for example R060
            ' gives 80/10 on the minor side and 80/15 on the major side.
            If sola_lx_ly = 1 Then
                Select Case sola_rminut
                    Case Resistenza.R030
                        txt_dim_arrivo.Text = "60mm/10mm"
                        sola_hs_a_2wmin = solaio_hs_a_2waymin.hs060_a10
                    Case Resistenza.R060
                        txt_dim_arrivo.Text = "80mm/10mm"
                        sola_hs_a_2wmin = solaio_hs_a_2waymin.hs080_a10
                    Case Resistenza.R090
                        txt_dim_arrivo.Text = "100mm/15mm"
                        sola_hs_a_2wmin = solaio_hs_a_2waymin.hs100_a15
                    Case Resistenza.R120
                        txt_dim_arrivo.Text = "120mm/20mm"
                        sola_hs_a_2wmin = solaio_hs_a_2waymin.hs120_a20
                    Case Resistenza.R180
                        txt_dim_arrivo.Text = "150mm/30mm"
                        sola_hs_a_2wmin = solaio_hs_a_2waymin.hs150_a30
                    Case Resistenza.R240
                        txt_dim_arrivo.Text = "175mm/40mm"
                        sola_hs_a_2wmin = solaio_hs_a_2waymin.hs175_a40
                End Select
            ElseIf sola_lx_ly = 2 Then
                Select Case sola_rminut
                    Case Resistenza.R030
                        txt_dim_arrivo.Text = "60mm/10mm"
                        sola_hs_a_2wmag = solaio_hs_a_2waymag.hs060_a10
                    Case Resistenza.R060
                        txt_dim_arrivo.Text = "80mm/15mm"
                        sola_hs_a_2wmag = solaio_hs_a_2waymag.hs080_a15
                    Case Resistenza.R090
                        txt_dim_arrivo.Text = "100mm/20mm"
                        sola_hs_a_2wmag = solaio_hs_a_2waymag.hs100_a20
                    Case Resistenza.R120
                        txt_dim_arrivo.Text = "120mm/25mm"
                        sola_hs_a_2wmag = solaio_hs_a_2waymag.hs120_a25
                    Case Resistenza.R180
                        txt_dim_arrivo.Text = "150mm/40mm"
                        sola_hs_a_2wmag = solaio_hs_a_2waymag.hs150_a40
                    Case Resistenza.R240
                        txt_dim_arrivo.Text = "175mm/50mm"
                        sola_hs_a_2wmag = solaio_hs_a_2waymag.hs175_a50
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes the form while keeping all changes; sola_fatto is only ever set to True here, never
    ''' reset, so a closed form without results leaves its earlier value unchanged.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' A result in either box counts as a completed calculation, whichever mode is currently
        ' active.
        If txt_rei_arrivo.Text <> "" Or txt_dim_arrivo.Text <> "" Then
            sola_fatto = True
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores slab type, side and mode from the snapshot before closing; the other shared values
    ''' edited in this form are not restored.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        backup_ripristina()
        Me.Close()
    End Sub

    Private Sub Relazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relazione.Click
        ' The report needs a result in the box of the current mode.
        If (sola_calcol = 1 And txt_rei_arrivo.Text <> "") Or (sola_calcol = 2 And txt_dim_arrivo.Text <> "") Then
            ' CreaRelazione is passed as a delegate, so the report is built from the shared values
            ' at the moment the save routine calls it.
            g_dp.ProgSalvaRelazione(SaveFileDialog1, New MideVan.Rel.GeneraRelazione(AddressOf CreaRelazione), True, True, String.Empty)
        Else
            MessageBox.Show("Occorre eseguire il calcolo!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Builds the report from the shared sola_* values: a title, the description, the slab type and
    ''' the criteria text, then a mode-dependent block, the table source, and finally a justified
    ''' Arial 10 paragraph style applied by name. Each new RelEParagrafo receives the report object,
    ''' and the text is added to it piece by piece with Inserisci.
    ''' </summary>
    Public Function CreaRelazione() As MideVan.RelRelazione
        Dim UMisConv As MideVan.UMisConvenzioni = MideVan.UMisConvenzioni.Predefinito
        Dim UMisOpzT As MideVan.UMis.OpzTesto = MideVan.UMis.OpzTesto.Predefinito

        Dim Relazione As New MideVan.RelRelazione
        Dim Titolo As MideVan.RelETitolo
        Dim EParagrafo As MideVan.RelEParagrafo
        Dim RTesto As MideVan.RelTesto

        ' The title is built with the report passed in, so it needs no separate insert call.
        Titolo = New MideVan.RelETitolo("Metodo tabellare per il calcolo della resistenza al fuoco secondo l'EN 1992-1-2: 2004", 1, Relazione)

        ' Paragraphs holding an empty string act as blank lines around the description.
        EParagrafo = New MideVan.RelEParagrafo(Relazione)
        EParagrafo.Inserisci("")
        EParagrafo = New MideVan.RelEParagrafo(Relazione)
        EParagrafo.Inserisci("Descrizione caso: " & sola_descri)
        EParagrafo = New MideVan.RelEParagrafo(Relazione)
        EParagrafo.Inserisci("")

        ' One paragraph is assembled from several Inserisci calls, with the word for one-way or
        ' two-way inserted in the middle according to sola_tipolo.
        EParagrafo = New MideVan.RelEParagrafo(Relazione)
        EParagrafo.Inserisci("Il calcolo in esame riguarda una piastra piena ")
        If sola_tipolo = 1 Then
            EParagrafo.Inserisci("monodirezionale ")
        ElseIf sola_tipolo = 2 Then
            EParagrafo.Inserisci("bidirezionale ")
        End If
        EParagrafo.Inserisci("in cui deve essere verificato il criterio di capacità portante (R), di tenuta o di ")
        EParagrafo.Inserisci("ermeticità (E) e di isolamento (I).")

        EParagrafo = New MideVan.RelEParagrafo(Relazione)
        EParagrafo.Inserisci("")

        ' Mode 1 lists the input sizes first and the minutes last, in bold; mode 2 states the
        ' required minutes first and then lists the sizes found.
        If sola_calcol = 1 Then
            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            ' Subscripts are made by giving a separate RelTesto a style whose position is Pedice
            ' and inserting it between plain strings; the same pattern produces h with s, 1 and 2.
            EParagrafo.Inserisci("In base ai valori minimi di h")
            RTesto = New MideVan.RelTesto("s")
            RTesto.StileCrea()
            RTesto.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            EParagrafo.Inserisci(RTesto)
            EParagrafo.Inserisci(", dato dalla somma dello spessore della piastra in calcestruzzo h")
            RTesto = New MideVan.RelTesto("1")
            RTesto.StileCrea()
            RTesto.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            EParagrafo.Inserisci(RTesto)
            EParagrafo.Inserisci(" e dello spessore del pavimento h")
            RTesto = New MideVan.RelTesto("2")
            RTesto.StileCrea()
            RTesto.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            EParagrafo.Inserisci(RTesto)
            EParagrafo.Inserisci(", e di a, distanza assiale delle barre principali, ")
            EParagrafo.Inserisci("sono stati calcolati i minuti di resistenza REI.")
            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            EParagrafo.Inserisci("Dati:")
            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            EParagrafo.Inserisci("h")
            RTesto = New MideVan.RelTesto("s")
            RTesto.StileCrea()
            RTesto.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            EParagrafo.Inserisci(RTesto)
            EParagrafo.Inserisci(" = ")
            ' The h value is added to the paragraph that already holds "h_s = ", while "a = ..."
            ' starts a new paragraph, so each size appears on its own line.
            If sola_tipolo = 1 Then
                Select Case sola_hs_a_1w
                    Case solaio_hs_a_1way.hs060_a10
                        EParagrafo.Inserisci("60 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 10 mm")

                    Case solaio_hs_a_1way.hs080_a20
                        EParagrafo.Inserisci("80 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 20 mm")

                    Case solaio_hs_a_1way.hs100_a30
                        EParagrafo.Inserisci("100 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 30 mm")

                    Case solaio_hs_a_1way.hs120_a40
                        EParagrafo.Inserisci("120 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 40 mm")

                    Case solaio_hs_a_1way.hs150_a55
                        EParagrafo.Inserisci("150 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 55 mm")

                    Case solaio_hs_a_1way.hs175_a65
                        EParagrafo.Inserisci("175 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 65 mm")

                End Select
            ElseIf sola_lx_ly = 1 Then
                ' Reached only for two-way slabs, since type 1 is handled in the branch above; the
                ' same index-to-text pairs as in CaricaDimensioni are used.
                Select Case sola_hs_a_2wmin
                    Case solaio_hs_a_2waymin.hs060_a10
                        EParagrafo.Inserisci("60 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 10 mm")

                    Case solaio_hs_a_2waymin.hs080_a10
                        EParagrafo.Inserisci("80 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 10 mm")

                    Case solaio_hs_a_2waymin.hs100_a15
                        EParagrafo.Inserisci("100 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 15 mm")

                    Case solaio_hs_a_2waymin.hs120_a20
                        EParagrafo.Inserisci("120 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 20 mm")

                    Case solaio_hs_a_2waymin.hs150_a30
                        EParagrafo.Inserisci("150 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 30 mm")

                    Case solaio_hs_a_2waymin.hs175_a40
                        EParagrafo.Inserisci("175 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 40 mm")

                End Select
            ElseIf sola_lx_ly = 2 Then
                Select Case sola_hs_a_2wmag
                    Case solaio_hs_a_2waymag.hs060_a10
                        EParagrafo.Inserisci("60 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 10 mm")

                    Case solaio_hs_a_2waymag.hs080_a15
                        EParagrafo.Inserisci("80 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 15 mm")

                    Case solaio_hs_a_2waymag.hs100_a20
                        EParagrafo.Inserisci("100 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 20 mm")

                    Case solaio_hs_a_2waymag.hs120_a25
                        EParagrafo.Inserisci("120 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 25 mm")

                    Case solaio_hs_a_2waymag.hs150_a40
                        EParagrafo.Inserisci("150 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 40 mm")

                    Case solaio_hs_a_2waymag.hs175_a50
                        EParagrafo.Inserisci("175 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 50 mm")

                End Select
            End If
            ' The paragraph for the result is started after a blank line, and its value is added
            ' below as a separate styled piece.
            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            EParagrafo.Inserisci("")
            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            EParagrafo.Inserisci("La resistenza ricavata è REI = ")

            ' RTesto is replaced by a new piece carrying the minutes, so the bold style below
            ' applies only to that value and not to the earlier subscripts.
            Select Case sola_rminut
                Case Resistenza.R030
                    RTesto = New MideVan.RelTesto("30 minuti.")
                Case Resistenza.R060
                    RTesto = New MideVan.RelTesto("60 minuti.")
                Case Resistenza.R090
                    RTesto = New MideVan.RelTesto("90 minuti.")
                Case Resistenza.R120
                    RTesto = New MideVan.RelTesto("120 minuti.")
                Case Resistenza.R180
                    RTesto = New MideVan.RelTesto("180 minuti.")
                Case Resistenza.R240
                    RTesto = New MideVan.RelTesto("240 minuti.")
            End Select
            ' StileCrea comes before any access to Stile, as in each subscript above.
            RTesto.StileCrea()
            RTesto.Stile.Grassetto = True
            EParagrafo.Inserisci(RTesto)


        ElseIf sola_calcol = 2 Then
            ' Mode 2 builds the same introduction with subscripts, but phrases it with the minutes
            ' as input and the sizes as output.
            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            EParagrafo.Inserisci("In base ai minuti di resistenza REI sono stati calcolati i valori minimi di h")
            RTesto = New MideVan.RelTesto("s")
            RTesto.StileCrea()
            RTesto.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            EParagrafo.Inserisci(RTesto)
            EParagrafo.Inserisci(", dato dalla somma dello spessore della piastra in calcestruzzo h")
            RTesto = New MideVan.RelTesto("1")
            RTesto.StileCrea()
            RTesto.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            EParagrafo.Inserisci(RTesto)
            EParagrafo.Inserisci(" e dello spessore del pavimento h")
            RTesto = New MideVan.RelTesto("2")
            RTesto.StileCrea()
            RTesto.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            EParagrafo.Inserisci(RTesto)
            EParagrafo.Inserisci(", e di a, distanza assiale delle barre principali.")
            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            EParagrafo.Inserisci("La resistenza richiesta è di ")
            ' The required minutes are inserted as plain text in the same paragraph, unlike mode
            ' 1, where the minutes value is bold.
            Select Case sola_rminut
                Case Resistenza.R030
                    EParagrafo.Inserisci("30 minuti.")
                Case Resistenza.R060
                    EParagrafo.Inserisci("60 minuti.")
                Case Resistenza.R090
                    EParagrafo.Inserisci("90 minuti.")
                Case Resistenza.R120
                    EParagrafo.Inserisci("120 minuti.")
                Case Resistenza.R180
                    EParagrafo.Inserisci("180 minuti.")
                Case Resistenza.R240
                    EParagrafo.Inserisci("240 minuti.")
            End Select
            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            EParagrafo.Inserisci("")

            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            EParagrafo.Inserisci("I valori ottenuti sono:")
            EParagrafo = New MideVan.RelEParagrafo(Relazione)
            EParagrafo.Inserisci("h")
            RTesto = New MideVan.RelTesto("s")
            RTesto.StileCrea()
            RTesto.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            EParagrafo.Inserisci(RTesto)
            EParagrafo.Inserisci(" = ")
            ' These sizes are the index values that Button3_Click wrote, so they match the pair
            ' shown in txt_dim_arrivo.
            If sola_tipolo = 1 Then
                Select Case sola_hs_a_1w
                    Case solaio_hs_a_1way.hs060_a10
                        EParagrafo.Inserisci("60 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 10 mm")

                    Case solaio_hs_a_1way.hs080_a20
                        EParagrafo.Inserisci("80 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 20 mm")

                    Case solaio_hs_a_1way.hs100_a30
                        EParagrafo.Inserisci("100 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 30 mm")

                    Case solaio_hs_a_1way.hs120_a40
                        EParagrafo.Inserisci("120 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 40 mm")

                    Case solaio_hs_a_1way.hs150_a55
                        EParagrafo.Inserisci("150 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 55 mm")

                    Case solaio_hs_a_1way.hs175_a65
                        EParagrafo.Inserisci("175 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 65 mm")

                End Select
            ElseIf sola_lx_ly = 1 Then
                Select Case sola_hs_a_2wmin
                    Case solaio_hs_a_2waymin.hs060_a10
                        EParagrafo.Inserisci("60 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 10 mm")

                    Case solaio_hs_a_2waymin.hs080_a10
                        EParagrafo.Inserisci("80 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 10 mm")

                    Case solaio_hs_a_2waymin.hs100_a15
                        EParagrafo.Inserisci("100 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 15 mm")

                    Case solaio_hs_a_2waymin.hs120_a20
                        EParagrafo.Inserisci("120 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 20 mm")

                    Case solaio_hs_a_2waymin.hs150_a30
                        EParagrafo.Inserisci("150 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 30 mm")

                    Case solaio_hs_a_2waymin.hs175_a40
                        EParagrafo.Inserisci("175 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 40 mm")

                End Select
            ElseIf sola_lx_ly = 2 Then
                Select Case sola_hs_a_2wmag
                    Case solaio_hs_a_2waymag.hs060_a10
                        EParagrafo.Inserisci("60 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 10 mm")

                    Case solaio_hs_a_2waymag.hs080_a15
                        EParagrafo.Inserisci("80 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 15 mm")

                    Case solaio_hs_a_2waymag.hs100_a20
                        EParagrafo.Inserisci("100 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 20 mm")

                    Case solaio_hs_a_2waymag.hs120_a25
                        EParagrafo.Inserisci("120 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 25 mm")

                    Case solaio_hs_a_2waymag.hs150_a40
                        EParagrafo.Inserisci("150 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 40 mm")

                    Case solaio_hs_a_2waymag.hs175_a50
                        EParagrafo.Inserisci("175 mm")
                        EParagrafo = New MideVan.RelEParagrafo(Relazione)
                        EParagrafo.Inserisci("a = 50 mm")

                End Select
            End If


        End If

        ' The closing source line is added in both modes, after a blank line.
        EParagrafo = New MideVan.RelEParagrafo(Relazione)
        EParagrafo.Inserisci("")
        EParagrafo = New MideVan.RelEParagrafo(Relazione)
        EParagrafo.Inserisci("Tali valori sono stati ricavati dalla tabella 5.8 (Cap. 5.7) dell'EN 1992-1-2:2004.")

        ' The paragraph style is created after all content, then registered in the report's style
        ' collection and applied by its name; the name passed to ParApplicaStile must equal
        ' Stile.Nome.
        Dim Stile As New MideVan.RelStilePar
        Stile.Nome = "MideVan Paragrafo"
        Stile.Allineamento = MideVan.RelStilePar.RelAllTesto.Giustificato
        Stile.StileTesto.CarTipo = MideVan.RelStileTes.RelCarTipo.PreDef
        Stile.StileTesto.CarNome = "Arial"
        Stile.StileTesto.CarAltezza = 10
        Relazione.Stili.StiParInserisci(Stile)
        ' The style is applied to the paragraphs after they have all been inserted.
        Relazione.ParApplicaStile(Stile.Nome)
        Return Relazione
    End Function
   
End Class

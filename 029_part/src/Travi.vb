''' <summary>
''' Runs a dialog that edits the shared trav_* values for a beam checked for fire resistance by the
''' tabular method, and builds the written report of that check. Travi_Load copies four of those
''' globals, then sets the picture buttons, the mode buttons and the support combo from them, with
''' b_eventoff holding back the description and support handlers. After that, each handler writes
''' its control's value straight back to a global and empties any result the change makes stale, so
''' a result box holds text only after bt_calcola1 (class from a chosen row) or bt_calcola2 (rows
''' for a chosen class). Conferma keeps the globals and may set trav_fatto, Annulla puts the four
''' copied values back, and Relazione passes CreaRelazione to g_dp.ProgSalvaRelazione. CreaRelazione
''' rebuilds the report from the globals alone, so the row tables written out in CaricaDimensioni,
''' bt_calcola2 and CreaRelazione must be kept in step by hand.
''' </summary>
Public Class Travi

    '-----------------------------------------------------------------------------
    ' Procedura di creazione form
    '-----------------------------------------------------------------------------

    '-----------------------------------------------------------------------------
    Private Sub Travi_Load(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles MyBase.Load

        ' The copy is taken before any Checked assignment below. Those assignments run handlers
        ' that write trav_tiptra, trav_calcol and trav_tipolo, so taking the copy first means it
        ' holds exactly the values the dialog was opened with, and that is what Annulla puts back.
        backup_crea()
        ' Only txt_descri_TextChanged and cb_trave_SelectedIndexChanged read this flag. The
        ' CheckedChanged handlers still run for every assignment below: they rewrite the globals
        ' with the same values, empty the result boxes and may reload cb_dimensioni.
        b_eventoff = True
        ' The three branches differ only in which picture button is checked and highlighted. The
        ' same green and the same clearing of the other two are repeated in the three
        ' CheckedChanged handlers, so a change to the highlight has to be made in all six places
        ' to keep Load and a later click looking alike.
        If trav_tiptra = 1 Then
            ' trav_tiptra 1 to 3 selects one of the three picture buttons. Any other value checks
            ' none of them here.
            rb_trave1.Checked = True
            ' Setting a button to the value it already has raises no CheckedChanged. If rb_trave1
            ' was already checked, the line above ran no handler, and these two lines do the
            ' unchecking themselves, so afterwards only rb_trave1 is checked.
            rb_trave2.Checked = False
            rb_trave3.Checked = False

            ' Alpha 100 of 255 makes this green about 39% opaque. The button's picture, painted by
            ' Panel1, stays visible under the highlight.
            rb_trave1.BackColor = Color.FromArgb(100, 113, 255, 113)
            ' The other two lose the green highlight, so after Load the highlighted picture is the
            ' one that trav_tiptra names.
            rb_trave2.BackColor = Color.FromName("Trasparent")
            rb_trave3.BackColor = Color.FromName("Trasparent")

        ElseIf trav_tiptra = 2 Then
            ' For type 2 the same sequence runs. If rb_trave2 changes state,
            ' rb_trave2_CheckedChanged writes 2 back into trav_tiptra, empties both result
            ' controls and, when the stored trav_calcol is already 1, fills cb_dimensioni.
            rb_trave2.Checked = True
            rb_trave1.Checked = False
            rb_trave3.Checked = False

            ' The highlight moves to the second picture, and the same translucent green is used as
            ' for type 1.
            rb_trave2.BackColor = Color.FromArgb(100, 113, 255, 113)
            rb_trave1.BackColor = Color.FromName("Trasparent")
            rb_trave3.BackColor = Color.FromName("Trasparent")

        ElseIf trav_tiptra = 3 Then
            ' When a picture button becomes checked here, its handler tests trav_calcol before the
            ' mode block below has run, so the stored mode already decides whether cb_dimensioni
            ' is filled at this point. That early fill reads trav_tipolo and the stored row index
            ' as well, which is why all of them must be valid when the form opens.
            rb_trave3.Checked = True
            rb_trave1.Checked = False
            rb_trave2.Checked = False

            ' Only type 3 shows b_w in the lists and the report, and this green marks that choice.
            rb_trave3.BackColor = Color.FromArgb(100, 113, 255, 113)
            rb_trave1.BackColor = Color.FromName("Trasparent")
            rb_trave2.BackColor = Color.FromName("Trasparent")

        End If

        ' trav_calcol 1 means computing the resistance from a chosen row. 2 means listing the
        ' minimum rows for a required resistance. Only the group of the active mode is enabled.
        If trav_calcol = 1 Then
            ' If this changes the button, rb_calcola_resist_CheckedChanged runs at once: it writes
            ' 1 into trav_calcol again, fills cb_dimensioni and empties cb_dimens_ricav. The
            ' CaricaDimensioni call below then fills the same list a second time, with the same
            ' stored row selected.
            rb_calcola_resist.Checked = True
            gb_calcola_resist.Enabled = True
            ' Unchecking rb_calcola_dimensioni raises its handler only if that button was checked,
            ' and the handler does nothing while Checked is False.
            rb_calcola_dimensioni.Checked = False
            gb_calcola_dimensioni.Enabled = False
            ' CaricaDimensioni reads trav_tipolo, trav_tiptra and the stored row index, so all
            ' three must hold valid values before the form loads.
            CaricaDimensioni()
        ElseIf trav_calcol = 2 Then
            ' If this changes the button, rb_calcola_dimensioni_CheckedChanged calls CaricaRminuti
            ' and empties cb_dimens_ricav. The CaricaRminuti call below then refills cb_rminuti
            ' with the same stored class.
            rb_calcola_dimensioni.Checked = True
            gb_calcola_dimensioni.Enabled = True
            ' The two mode groups are never both enabled by this block. A trav_calcol other than 1
            ' or 2 matches neither branch and leaves the mode buttons and groups untouched here.
            rb_calcola_resist.Checked = False
            gb_calcola_resist.Enabled = False
            ' CaricaRminuti reselects trav_rminut, which needs to be -1 to 5 at this point.
            CaricaRminuti()
        End If

        ' AggiornaControlli raises and lowers the flag by itself, so lowering it here changes
        ' nothing for that call. Once it returns, the flag is False, and user edits reach the
        ' description and support handlers.
        b_eventoff = False
        ' This fills cb_trave last. Its SelectedIndex assignment is made with b_eventoff set, so
        ' cb_trave_SelectedIndexChanged returns at once and the list loaded above stays.
        AggiornaControlli()

    End Sub

    '-----------------------------------------------------------------------------
    ' Gestione controlli 
    '-----------------------------------------------------------------------------

#Region "Dichiarazione Variabili"
    '-----------------------------------------------------------------------------
    Dim b_eventoff As Boolean
    ''' <summary>
    ''' These hold the globals as they were when the form loaded, and Annulla restores them.
    ''' trav_rminut, trav_b_a_bw_sa, trav_b_a_bw_co and trav_fatto have no copy here, so Annulla
    ''' leaves them as the dialog last wrote them.
    ''' </summary>
    Dim bk_trav_tipolo As Integer
    Dim bk_trav_tiptra As Integer
    Dim bk_trav_calcol As Integer
    ''' <summary>
    ''' Only the description is held as text. The other copies are the integers that select a
    ''' support, a picture button and a mode.
    ''' </summary>
    Dim bk_trav_descri As String

    '-----------------------------------------------------------------------------
    Private Sub backup_crea()
        '-----------------------------------------------------------------------------

        bk_trav_tipolo = trav_tipolo
        bk_trav_tiptra = trav_tiptra
        bk_trav_calcol = trav_calcol

        ' Strings are immutable, so holding the same reference is enough. Each later edit gives
        ' trav_descri a new string, and this copy keeps the text the dialog opened with.
        bk_trav_descri = trav_descri

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub backup_ripristina()
        '-----------------------------------------------------------------------------

        trav_tipolo = bk_trav_tipolo
        ' This is a plain assignment back to the globals and no control is refreshed. Annulla
        ' closes the form right after, so nothing is left showing the restored values.
        trav_tiptra = bk_trav_tiptra
        trav_calcol = bk_trav_calcol

        ' Of the four restored values, trav_descri is the one that changes while the user types,
        ' because txt_descri_TextChanged stores each non-empty text at once.
        trav_descri = bk_trav_descri

    End Sub

#End Region

    '-----------------------------------------------------------------------------
    Sub AggiornaControlli()
        '-----------------------------------------------------------------------------

        b_eventoff = True

        '1) Controlli con scelta multipla ------------------------------------------
        cb_trave.Items.Clear()
        ' This rebuilds cb_trave and txt_descri from the globals. It is called on load and every
        ' time the description box loses focus, which is how a rejected empty description is
        ' replaced by the stored one.
        cb_trave.BeginUpdate()

        ' The item order fixes the meaning of trav_tipolo: 0 is simply supported, 1 is continuous.
        cb_trave.Items.Add("Trave sempl. appogg.")
        ' Index 1 of this list is what trav_tipolo = 1 selects. CaricaDimensioni then loads the
        ' 18-row continuous table in place of the 24-row simply supported one.
        cb_trave.Items.Add("Trave continua")

        ' Items.Clear above leaves the combo without a selection, so for trav_tipolo 0 or 1 this
        ' assignment always changes the index. That raises cb_trave_SelectedIndexChanged, which
        ' returns at once while b_eventoff is set, so leaving the description box keeps any shown
        ' result. Only -1, 0 and 1 are valid here, since the list has two items; any other value
        ' throws ArgumentOutOfRangeException.
        cb_trave.SelectedIndex = trav_tipolo

        ' EndUpdate closes the BeginUpdate above. The two calls have to stay paired, because a
        ' combo left inside BeginUpdate stops redrawing.
        cb_trave.EndUpdate()

        '2) Controlli di testo -----------------------------------------------------

        txt_descri.Text = trav_descri
        ' The box now shows the stored text, so any icon left by txt_descri_TextChanged no longer
        ' applies.
        Err_Prov.SetError(txt_descri, "")

        ' The flag is set to False here whatever it was on entry. A caller that had raised it must
        ' not expect it to stay raised after this call.
        b_eventoff = False

    End Sub


    '-----------------------------------------------------------------------------
    ' Gestione controlli e calcolo 
    '-----------------------------------------------------------------------------

#Region "Designazione parametri"

    '-----------------------------------------------------------------------------
    Private Sub rb_trave1_CheckedChanged(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles rb_trave1.CheckedChanged

        ' CheckedChanged fires both for the button being checked and for the one losing the check.
        ' This test lets only the newly checked button act. When the lines below uncheck the other
        ' two, their handlers run and return at once through the same test.
        If rb_trave1.Checked = True Then
            ' CaricaDimensioni, bt_calcola2 and CreaRelazione test this value only against 3.
            ' Types 1 and 2 therefore give the same lists and report text, while Travi_Load tells
            ' all three apart to check a button.
            trav_tiptra = 1
            rb_trave2.Checked = False
            rb_trave3.Checked = False

            ' The chosen picture takes the translucent green used in Travi_Load and the other two
            ' lose it, so after each click the highlight follows the check mark.
            rb_trave1.BackColor = Color.FromArgb(100, 113, 255, 113)
            rb_trave2.BackColor = Color.FromName("Trasparent")
            rb_trave3.BackColor = Color.FromName("Trasparent")

            ' Both results depend on the beam type, so they are emptied. In mode 1 the list is
            ' reloaded to switch between the layout with b_w and the one with "--"; the row index
            ' stays the same. In mode 2 the class list does not depend on type, so only the
            ' derived list is emptied and Calcola must be pressed again.
            txt_rminuti.Text = ""
            ' The mode 2 list is emptied in either mode. Rows listed for the previous type
            ' therefore cannot be found by Conferma or Relazione after a switch.
            cb_dimens_ricav.Items.Clear()
            If trav_calcol = 1 Then
                CaricaDimensioni()
            End If
        End If

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub rb_trave2_CheckedChanged(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles rb_trave2.CheckedChanged

        ' Same steps as rb_trave1_CheckedChanged, for type 2.
        If rb_trave2.Checked = True Then
            ' Choosing type 2 after type 1 reloads the same list and keeps the row, so the only
            ' visible effect is that both results are emptied.
            trav_tiptra = 2
            rb_trave1.Checked = False
            rb_trave3.Checked = False

            rb_trave2.BackColor = Color.FromArgb(100, 113, 255, 113)
            rb_trave1.BackColor = Color.FromName("Trasparent")
            ' The first and third pictures lose the highlight, so only the second one keeps it.
            rb_trave3.BackColor = Color.FromName("Trasparent")

            txt_rminuti.Text = ""
            cb_dimens_ricav.Items.Clear()
            If trav_calcol = 1 Then
                CaricaDimensioni()
            End If
        End If

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub rb_trave3_CheckedChanged(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles rb_trave3.CheckedChanged

        ' Same steps as rb_trave1_CheckedChanged, for type 3, the only type whose lists and report
        ' show b_w.
        If rb_trave3.Checked = True Then
            ' From here on, CaricaDimensioni, bt_calcola2 and CreaRelazione use the layout that
            ' also names b_w. For example, row 0 of the simply supported list changes from
            ' "80mm/25mm/--" to "80/25/80 [mm]".
            trav_tiptra = 3
            rb_trave1.Checked = False
            rb_trave2.Checked = False

            rb_trave3.BackColor = Color.FromArgb(100, 113, 255, 113)
            rb_trave1.BackColor = Color.FromName("Trasparent")
            rb_trave2.BackColor = Color.FromName("Trasparent")

            txt_rminuti.Text = ""
            cb_dimens_ricav.Items.Clear()
            If trav_calcol = 1 Then
                CaricaDimensioni()
            End If
        End If

    End Sub


    '-----------------------------------------------------------------------------
    Private Sub cb_trave_SelectedIndexChanged(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles cb_trave.SelectedIndexChanged

        ' The support index set inside AggiornaControlli does not get past this test, so that
        ' rebuild neither rewrites trav_tipolo from the combo nor empties the result boxes.
        If b_eventoff Then Exit Sub
        ' The index is the support: 0 is simply supported and 1 is continuous, following the item
        ' order in AggiornaControlli. CaricaDimensioni, both Calcola buttons and CreaRelazione
        ' branch on exactly these two values.
        trav_tipolo = cb_trave.SelectedIndex

        ' Both results belong to the old support, so both boxes are emptied. The supports share
        ' class names but not rows: R030 is rows 0 to 3 of the 24 simply supported rows, but rows
        ' 0 and 1 of the 18 continuous ones.
        txt_rminuti.Text = ""
        cb_dimens_ricav.Items.Clear()
        ' In mode 1 the list is reloaded because the two supports have lists of different length
        ' (24 and 18 rows) and separate stored indexes.
        If trav_calcol = 1 Then
            CaricaDimensioni()
        End If

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub txt_descri_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_descri.TextChanged
        '-----------------------------------------------------------------------------
        Dim myTesto As String

        ' AggiornaControlli writes trav_descri into this box while the flag is set. Without this
        ' return, loading an empty description would show "Testo non inserito!" at once, and the
        ' write-back would run the check again.
        If b_eventoff = True Then
            Exit Sub
        End If

        ' The error is cleared first, so a valid text removes the message left by an earlier empty
        ' one.
        Err_Prov.SetError(txt_descri, "")
        ' If reading the text throws, the message goes to the error icon and trav_descri is left
        ' unchanged.
        Try
            ' Reading Text is wrapped so that any exception ends up as an error icon on the box
            ' and does not leave the event handler.
            myTesto = txt_descri.Text
        Catch ex As Exception
            ' The tooltip of the icon shows the exception message after the fixed prefix.
            Err_Prov.SetError(txt_descri, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try

        ' An empty box is flagged and not stored, so trav_descri keeps the last non-empty text.
        ' When the box loses focus, AggiornaControlli writes that text back and removes the error
        ' icon.
        If myTesto = "" Then
            ' Only a truly empty box is caught here. A box holding only spaces is not equal to ""
            ' and is stored as a description.
            Err_Prov.SetError(txt_descri, "Testo non inserito!")
            Exit Sub
        End If

        ' Each accepted change is written at once, not on Leave, so the global follows the box
        ' while the user types. Undoing this on Annulla rests on bk_trav_descri.
        trav_descri = myTesto

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub txt_descri_Leave(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles txt_descri.Leave
        '-----------------------------------------------------------------------------
        AggiornaControlli()

    End Sub
    '-----------------------------------------------------------------------------
    Private Sub rb_calcola_resist_CheckedChanged(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles rb_calcola_resist.CheckedChanged
        '-----------------------------------------------------------------------------

        If rb_calcola_resist.Checked Then

            ' With trav_calcol set to 1, later changes of type and support reload cb_dimensioni,
            ' and CreaRelazione prints the single-row report with the resistance found.
            trav_calcol = 1

            gb_calcola_resist.Enabled = True
            ' Unchecking the other mode button raises its handler, which returns without acting
            ' because that button's Checked is now False. trav_calcol therefore stays 1.
            rb_calcola_dimensioni.Checked = False
            gb_calcola_dimensioni.Enabled = False

            ' Reloading reselects the stored row of the current support in the freshly filled
            ' list.
            CaricaDimensioni()
            ' The mode 2 list is emptied after the reload, so coming back to mode 2 shows no
            ' derived rows until Calcola is pressed.
            cb_dimens_ricav.Items.Clear()
        End If


    End Sub
    '-----------------------------------------------------------------------------
    Private Sub rb_calcola_dimensioni_CheckedChanged(ByVal sender As System.Object, _
                                                     ByVal e As System.EventArgs) Handles rb_calcola_dimensioni.CheckedChanged
        '-----------------------------------------------------------------------------

        If rb_calcola_dimensioni.Checked Then

            ' From here on, the report and the other handlers treat the dialog as being in mode 2.
            trav_calcol = 2

            ' The enabled group follows the mode. Unchecking rb_calcola_resist on the next line
            ' runs its handler, which returns at once, so trav_calcol stays 2.
            gb_calcola_dimensioni.Enabled = True
            rb_calcola_resist.Checked = False
            gb_calcola_resist.Enabled = False

            ' txt_rminuti is not emptied when mode 2 is entered. A resistance still shown from
            ' mode 1 remains text that Conferma and Relazione test.
            CaricaRminuti()
            ' The list is emptied here as well, whether or not cb_rminuti_SelectedIndexChanged ran
            ' during CaricaRminuti. Conferma and Relazione then find no mode 2 result until
            ' Calcola is pressed.
            cb_dimens_ricav.Items.Clear()
        End If

    End Sub

#End Region


#Region "Procedure globali"


    '-----------------------------------------------------------------------------
    Sub CaricaDimensioni()
        '-----------------------------------------------------------------------------

        If trav_tipolo = 0 Then
            ' This fills cb_dimensioni for the support in trav_tipolo; values other than 0 and 1
            ' leave the list untouched. Type 3 shows b_min/a/b_w. The other types show b_min/a
            ' with "--" for b_w. Both layouts hold the same rows in the same order, so one stored
            ' index serves both, and switching type keeps the chosen row.
            If trav_tiptra = 3 Then

                ' Clearing first drops the old items and the selection. For a stored row from 0 to
                ' 23, the index assignment further down is then a change and raises the combo's
                ' handler.
                cb_dimensioni.Items.Clear()
                cb_dimensioni.BeginUpdate()

                ' Each row is b_min/a/b_w in mm, as the "bmin/a/bw" label says. For example,
                ' "120/40/100 [mm]" means b_min 120, a 40 and b_w 100. The rows come in groups of
                ' four per class: 0-3 R030, 4-7 R060, 8-11 R090, 12-15 R120, 16-19 R180 and 20-23
                ' R240. bt_calcola1 maps the same grouping and bt_calcola2 lists it.
                cb_dimensioni.Items.Add("80/25/80 [mm]")
                ' Row 1 is b_min 120 mm with a 20 mm. Within a class, a wider row never needs a
                ' larger a here: R030 goes 80/25, 120/20, 160/15, 200/15.
                cb_dimensioni.Items.Add("120/20/80 [mm]")
                cb_dimensioni.Items.Add("160/15/80 [mm]")
                cb_dimensioni.Items.Add("200/15/80 [mm]")
                ' Row 4 opens R060, and b_w steps from 80 to 100 mm. b_w is the same on all four
                ' rows of a class and rises class by class: 80, 100, 110, 130, 150 and 170 mm.
                cb_dimensioni.Items.Add("120/40/100 [mm]")
                cb_dimensioni.Items.Add("160/35/100 [mm]")
                cb_dimensioni.Items.Add("200/30/100 [mm]")
                cb_dimensioni.Items.Add("300/25/100 [mm]")
                ' Rows 8 to 11 form R090, with b_w 110 mm. a falls from 55 mm to 35 mm as b_min
                ' grows from 150 mm to 400 mm.
                cb_dimensioni.Items.Add("150/55/110 [mm]")
                cb_dimensioni.Items.Add("200/45/110 [mm]")
                cb_dimensioni.Items.Add("300/40/110 [mm]")
                cb_dimensioni.Items.Add("400/35/110 [mm]")
                ' Row 12 begins R120, whose widest row in this list is 500/50/130 at row 15.
                cb_dimensioni.Items.Add("200/65/130 [mm]")
                cb_dimensioni.Items.Add("240/60/130 [mm]")
                cb_dimensioni.Items.Add("300/55/130 [mm]")
                cb_dimensioni.Items.Add("500/50/130 [mm]")
                ' Rows 16 to 19 are R180. Row 19, 600/60/150, is the widest of that class.
                cb_dimensioni.Items.Add("240/80/150 [mm]")
                cb_dimensioni.Items.Add("300/70/150 [mm]")
                cb_dimensioni.Items.Add("400/65/150 [mm]")
                cb_dimensioni.Items.Add("600/60/150 [mm]")
                ' The last four rows, 20 to 23, are R240, so 23 is the highest stored index this
                ' list accepts.
                cb_dimensioni.Items.Add("280/90/170 [mm]")
                cb_dimensioni.Items.Add("350/80/170 [mm]")
                cb_dimensioni.Items.Add("500/75/170 [mm]")
                cb_dimensioni.Items.Add("700/70/170 [mm]")

                ' Valid values are -1 to 23; anything else throws ArgumentOutOfRangeException.
                ' Because Items.Clear left no selection, a valid row index raises
                ' cb_dimensioni_SelectedIndexChanged. That handler writes the same index back and
                ' empties txt_rminuti.
                cb_dimensioni.SelectedIndex = trav_b_a_bw_sa

                ' EndUpdate comes after the index is set, so the one redraw shows the filled list
                ' with the stored row already selected.
                cb_dimensioni.EndUpdate()

            Else
                ' Any trav_tiptra other than 3, including values outside 1 to 3, gets this layout
                ' without b_w.
                cb_dimensioni.Items.Clear()
                cb_dimensioni.BeginUpdate()

                ' These are the same rows as in the type 3 list, in the same order, with mm on
                ' each value and "--" for b_w. Row 0 here, 80mm/25mm/--, is row 0 there, 80/25/80
                ' [mm].
                cb_dimensioni.Items.Add("80mm/25mm/--")
                cb_dimensioni.Items.Add("120mm/20mm/--")
                cb_dimensioni.Items.Add("160mm/15mm/--")
                cb_dimensioni.Items.Add("200mm/15mm/--")
                cb_dimensioni.Items.Add("120mm/40mm/--")
                cb_dimensioni.Items.Add("160mm/35mm/--")
                cb_dimensioni.Items.Add("200mm/30mm/--")
                cb_dimensioni.Items.Add("300mm/25mm/--")
                cb_dimensioni.Items.Add("150mm/55mm/--")
                cb_dimensioni.Items.Add("200mm/45mm/--")
                cb_dimensioni.Items.Add("300mm/40mm/--")
                cb_dimensioni.Items.Add("400mm/35mm/--")
                cb_dimensioni.Items.Add("200mm/65mm/--")
                cb_dimensioni.Items.Add("240mm/60mm/--")
                cb_dimensioni.Items.Add("300mm/55mm/--")
                cb_dimensioni.Items.Add("500mm/50mm/--")
                cb_dimensioni.Items.Add("240mm/80mm/--")
                cb_dimensioni.Items.Add("300mm/70mm/--")
                cb_dimensioni.Items.Add("400mm/65mm/--")
                cb_dimensioni.Items.Add("600mm/60mm/--")
                cb_dimensioni.Items.Add("280mm/90mm/--")
                cb_dimensioni.Items.Add("350mm/80mm/--")
                cb_dimensioni.Items.Add("500mm/75mm/--")
                cb_dimensioni.Items.Add("700mm/70mm/--")

                ' This branch uses the same stored index as the type 3 branch, so switching
                ' between types keeps row trav_b_a_bw_sa. The valid range is again -1 to 23.
                cb_dimensioni.SelectedIndex = trav_b_a_bw_sa

                cb_dimensioni.EndUpdate()
            End If
        ElseIf trav_tipolo = 1 Then
            ' For the continuous support, the same type test picks the layout with or without b_w.
            If trav_tiptra = 3 Then

                cb_dimensioni.Items.Clear()
                cb_dimensioni.BeginUpdate()

                ' The continuous support has 18 rows: 0-1 R030, 2-3 R060, 4-5 R090, 6-9 R120,
                ' 10-13 R180 and 14-17 R240. bt_calcola1 and bt_calcola2 follow this same split.
                cb_dimensioni.Items.Add("80/15/80 [mm]")
                ' Row 1, 160/12/80, is also R030. The continuous table has two rows each for R030,
                ' R060 and R090 and four each for R120, R180 and R240: 2+2+2+4+4+4 = 18.
                cb_dimensioni.Items.Add("160/12/80 [mm]")
                cb_dimensioni.Items.Add("120/25/100 [mm]")
                cb_dimensioni.Items.Add("200/12/100 [mm]")
                cb_dimensioni.Items.Add("150/35/110 [mm]")
                cb_dimensioni.Items.Add("250/25/110 [mm]")
                cb_dimensioni.Items.Add("200/45/130 [mm]")
                cb_dimensioni.Items.Add("300/35/130 [mm]")
                cb_dimensioni.Items.Add("450/35/130 [mm]")
                cb_dimensioni.Items.Add("500/30/130 [mm]")
                ' Row 10, 240/60/150, begins R180. The simply supported R180 row with the same
                ' b_min is 240/80/150, so the continuous support needs a of 60 mm instead of 80
                ' mm.
                cb_dimensioni.Items.Add("240/60/150 [mm]")
                cb_dimensioni.Items.Add("400/50/150 [mm]")
                cb_dimensioni.Items.Add("550/50/150 [mm]")
                cb_dimensioni.Items.Add("600/40/150 [mm]")
                cb_dimensioni.Items.Add("280/75/170 [mm]")
                cb_dimensioni.Items.Add("500/60/170 [mm]")
                cb_dimensioni.Items.Add("650/60/170 [mm]")
                cb_dimensioni.Items.Add("700/50/170 [mm]")

                ' The continuous support uses its own index, trav_b_a_bw_co, and valid values are
                ' -1 to 17. A value kept from the 24-row list must never be written here.
                cb_dimensioni.SelectedIndex = trav_b_a_bw_co

                cb_dimensioni.EndUpdate()


            Else
                ' Types other than 3 use the "--" layout of the continuous rows.
                cb_dimensioni.Items.Clear()
                cb_dimensioni.BeginUpdate()

                ' Row 0, 80mm/15mm/--, is the same section as 80/15/80 [mm] in the type 3 list,
                ' and both are selected by trav_b_a_bw_co 0.
                cb_dimensioni.Items.Add("80mm/15mm/--")
                cb_dimensioni.Items.Add("160mm/12mm/--")
                cb_dimensioni.Items.Add("120mm/25mm/--")
                cb_dimensioni.Items.Add("200mm/12mm/--")
                cb_dimensioni.Items.Add("150mm/35mm/--")
                cb_dimensioni.Items.Add("250mm/25mm/--")
                cb_dimensioni.Items.Add("200mm/45mm/--")
                cb_dimensioni.Items.Add("300mm/35mm/--")
                cb_dimensioni.Items.Add("450mm/35mm/--")
                cb_dimensioni.Items.Add("500mm/30mm/--")
                cb_dimensioni.Items.Add("240mm/60mm/--")
                cb_dimensioni.Items.Add("400mm/50mm/--")
                cb_dimensioni.Items.Add("550mm/50mm/--")
                cb_dimensioni.Items.Add("600mm/40mm/--")
                cb_dimensioni.Items.Add("280mm/75mm/--")
                cb_dimensioni.Items.Add("500mm/60mm/--")
                cb_dimensioni.Items.Add("650mm/60mm/--")
                cb_dimensioni.Items.Add("700mm/50mm/--")

                ' The continuous index is used again here, and -1 to 17 are the only values this
                ' 18-row list accepts.
                cb_dimensioni.SelectedIndex = trav_b_a_bw_co

                cb_dimensioni.EndUpdate()
            End If
        End If


    End Sub

    '-----------------------------------------------------------------------------
    Sub CaricaRminuti()
        '-----------------------------------------------------------------------------

        cb_rminuti.Items.Clear()
        ' As in CaricaDimensioni, BeginUpdate follows Clear, and EndUpdate follows the index
        ' assignment.
        cb_rminuti.BeginUpdate()

        ' These six classes, in this order, are the indexes 0 to 5 that trav_rminut is compared
        ' with as Resistenza values.
        cb_rminuti.Items.Add("30 minuti")
        cb_rminuti.Items.Add("60 minuti")
        cb_rminuti.Items.Add("90 minuti")
        cb_rminuti.Items.Add("120 minuti")
        cb_rminuti.Items.Add("180 minuti")
        cb_rminuti.Items.Add("240 minuti")

        ' trav_rminut must be -1 to 5, otherwise ArgumentOutOfRangeException is thrown. It may
        ' have been set by bt_calcola1, so mode 2 opens on the class last found in mode 1. A
        ' change of index raises cb_rminuti_SelectedIndexChanged, which empties cb_dimens_ricav.
        cb_rminuti.SelectedIndex = trav_rminut

        ' EndUpdate comes after the index, so the combo redraws once, already showing the stored
        ' class.
        cb_rminuti.EndUpdate()

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub cb_dimensioni_SelectedIndexChanged(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles cb_dimensioni.SelectedIndexChanged

        ' Only supports 0 and 1 store the row. Any other trav_tipolo leaves both stored indexes as
        ' they were, but still empties the result below.
        If trav_tipolo = 0 Then
            ' The row index is stored as it stands and later compared with trav_bmin_a_sa members.
            ' The row order in CaricaDimensioni must therefore follow those members' values. For
            ' example, row 5 ("160/35/100 [mm]" or "160mm/35mm/--") has to be b160a35bw100_R060.
            ' Each support keeps its own variable, so switching cb_trave back and forth brings
            ' back the row chosen earlier for that support.
            trav_b_a_bw_sa = cb_dimensioni.SelectedIndex
        ElseIf trav_tipolo = 1 Then
            ' The continuous list has 18 rows, so a value written here lies within -1 to 17 and
            ' can be reselected by CaricaDimensioni without error.
            trav_b_a_bw_co = cb_dimensioni.SelectedIndex
        End If

        ' The result is emptied whenever the row changes. Conferma and Relazione only check that a
        ' result box holds text, so this keeps them from accepting a resistance worked out for a
        ' different row.
        txt_rminuti.Text = ""

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub bt_calcola1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola1.Click
        '-----------------------------------------------------------------------------

        If trav_tipolo = 0 Then

            ' Each row of the simply supported list belongs to exactly one class. Example: row 5,
            ' b_min 160 mm and a 35 mm, gives R060, shown as "60 minuti". If no Case matches
            ' (index -1 or an unknown value), trav_rminut keeps its previous value.
            Select Case trav_b_a_bw_sa

                ' The R030 rows of the simply supported table are b_min 80, 120, 160 and 200 mm,
                ' rows 0 to 3 of cb_dimensioni.
                Case trav_bmin_a_sa.b080a25bw080_R030
                    trav_rminut = Resistenza.R030
                Case trav_bmin_a_sa.b120a20bw080_R030
                    trav_rminut = Resistenza.R030
                Case trav_bmin_a_sa.b160a15bw080_R030
                    trav_rminut = Resistenza.R030
                Case trav_bmin_a_sa.b200a15bw080_R030
                    trav_rminut = Resistenza.R030
                ' The R060 group is rows 4 to 7 of the list: 120/40, 160/35, 200/30 and 300/25.
                Case trav_bmin_a_sa.b120a40bw100_R060
                    trav_rminut = Resistenza.R060
                Case trav_bmin_a_sa.b160a35bw100_R060
                    trav_rminut = Resistenza.R060
                ' This Case comes before the 200/30 one, although the list shows 200/30 first.
                ' Both map to R060, so the order of these two Cases does not change the result.
                Case trav_bmin_a_sa.b300a25bw100_R060
                    trav_rminut = Resistenza.R060
                Case trav_bmin_a_sa.b200a30bw100_R060
                    trav_rminut = Resistenza.R060
                ' The R090 group is rows 8 to 11. In this group a falls from 55 mm to 35 mm as
                ' b_min rises from 150 mm to 400 mm.
                Case trav_bmin_a_sa.b150a55bw110_R090
                    trav_rminut = Resistenza.R090
                Case trav_bmin_a_sa.b200a45bw110_R090
                    trav_rminut = Resistenza.R090
                Case trav_bmin_a_sa.b300a40bw110_R090
                    trav_rminut = Resistenza.R090
                Case trav_bmin_a_sa.b400a35bw110_R090
                    trav_rminut = Resistenza.R090
                ' The R120 group is rows 12 to 15, all with b_w 130 mm.
                Case trav_bmin_a_sa.b200a65bw130_R120
                    trav_rminut = Resistenza.R120
                Case trav_bmin_a_sa.b240a60bw130_R120
                    trav_rminut = Resistenza.R120
                Case trav_bmin_a_sa.b300a55bw130_R120
                    trav_rminut = Resistenza.R120
                Case trav_bmin_a_sa.b500a50bw130_R120
                    trav_rminut = Resistenza.R120
                ' The R180 group is rows 16 to 19, all with b_w 150 mm.
                Case trav_bmin_a_sa.b240a80bw150_R180
                    trav_rminut = Resistenza.R180
                Case trav_bmin_a_sa.b300a70bw150_R180
                    trav_rminut = Resistenza.R180
                Case trav_bmin_a_sa.b400a65bw150_R180
                    trav_rminut = Resistenza.R180
                Case trav_bmin_a_sa.b600a60bw150_R180
                    trav_rminut = Resistenza.R180
                ' The R240 group is the last four rows, 20 to 23, with b_min up to 700 mm.
                Case trav_bmin_a_sa.b280a90bw170_R240
                    trav_rminut = Resistenza.R240
                Case trav_bmin_a_sa.b350a80bw170_R240
                    trav_rminut = Resistenza.R240
                Case trav_bmin_a_sa.b500a75bw170_R240
                    trav_rminut = Resistenza.R240
                Case trav_bmin_a_sa.b700a70bw170_R240
                    trav_rminut = Resistenza.R240
            End Select
        Else
            ' Support 1 reads its own index. Any other support value skips both Selects, and the
            ' display below then shows whatever class trav_rminut already held.
            If trav_tipolo = 1 Then

                Select Case trav_b_a_bw_co
                    ' The continuous R030 class has only two rows, 80/15 and 160/12, which are
                    ' rows 0 and 1.
                    Case trav_bmin_a_co.b080a15bw080_R030
                        trav_rminut = Resistenza.R030
                    Case trav_bmin_a_co.b160a12bw080_R030
                        trav_rminut = Resistenza.R030
                    Case trav_bmin_a_co.b120a25bw100_R060
                        trav_rminut = Resistenza.R060
                    Case trav_bmin_a_co.b200a12bw100_R060
                        trav_rminut = Resistenza.R060
                    ' The continuous R090 class has rows 4 and 5, 150/35 and 250/25.
                    Case trav_bmin_a_co.b150a35bw110_R090
                        trav_rminut = Resistenza.R090
                    Case trav_bmin_a_co.b250a25bw110_R090
                        trav_rminut = Resistenza.R090
                    ' From R120 on, the continuous table has four rows per class: 200/45, 300/35,
                    ' 450/35 and 500/30 are rows 6 to 9.
                    Case trav_bmin_a_co.b200a45bw130_R120
                        trav_rminut = Resistenza.R120
                    Case trav_bmin_a_co.b300a35bw130_R120
                        trav_rminut = Resistenza.R120
                    Case trav_bmin_a_co.b450a35bw130_R120
                        trav_rminut = Resistenza.R120
                    Case trav_bmin_a_co.b500a30bw130_R120
                        trav_rminut = Resistenza.R120
                    Case trav_bmin_a_co.b240a60bw150_R180
                        trav_rminut = Resistenza.R180
                    Case trav_bmin_a_co.b400a50bw150_R180
                        trav_rminut = Resistenza.R180
                    Case trav_bmin_a_co.b550a50bw150_R180
                        trav_rminut = Resistenza.R180
                    Case trav_bmin_a_co.b600a40bw150_R180
                        trav_rminut = Resistenza.R180
                    ' The continuous R240 class is the last four rows, 14 to 17, with a from 75 mm
                    ' down to 50 mm.
                    Case trav_bmin_a_co.b280a75bw170_R240
                        trav_rminut = Resistenza.R240
                    Case trav_bmin_a_co.b500a60bw170_R240
                        trav_rminut = Resistenza.R240
                    Case trav_bmin_a_co.b650a60bw170_R240
                        trav_rminut = Resistenza.R240
                    Case trav_bmin_a_co.b700a50bw170_R240
                        trav_rminut = Resistenza.R240
                End Select
            End If
        End If

        ' trav_rminut is shared with cb_rminuti. The class written above also becomes the class
        ' CaricaRminuti preselects when mode 2 is opened, and the class CreaRelazione prints. Only
        ' the six classes set the text; any other value leaves txt_rminuti as it was, which after
        ' an input change is empty.
        Select Case trav_rminut
            ' For example, row 12 of the simply supported list sets R120 above, and this branch
            ' then writes "120 minuti" into the box.
            Case Resistenza.R030
                txt_rminuti.Text = "30 minuti"
            Case Resistenza.R060
                txt_rminuti.Text = "60 minuti"
            Case Resistenza.R090
                txt_rminuti.Text = "90 minuti"
            Case Resistenza.R120
                txt_rminuti.Text = "120 minuti"
            Case Resistenza.R180
                txt_rminuti.Text = "180 minuti"
            Case Resistenza.R240
                txt_rminuti.Text = "240 minuti"
        End Select

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub cb_rminuti_SelectedIndexChanged(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles cb_rminuti.SelectedIndexChanged

        ' The value stored here is a list index, but bt_calcola1, bt_calcola2 and CreaRelazione
        ' compare trav_rminut with Resistenza members. The six items in CaricaRminuti must
        ' therefore stay in the order of those members' values, starting from R030 at index 0. A
        ' class inserted in the middle of the list would shift every later class by one. Clearing
        ' cb_dimens_ricav empties its Text, and that Text is what Conferma and Relazione test, so
        ' Calcola has to be pressed again before either of them finds a result.
        trav_rminut = cb_rminuti.SelectedIndex
        cb_dimens_ricav.Items.Clear()

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub bt_calcola2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola2.Click
        '-----------------------------------------------------------------------------

        If trav_tipolo = 0 Then

            ' This lists only the rows of the required class: the same rows, in the same order and
            ' layout, as that class's slice of CaricaDimensioni. Example: simply supported with
            ' R090 gives 150/55, 200/45, 300/40 and 400/35, which are rows 8 to 11 of the full
            ' list. Support values other than 0 and 1 and classes outside the six leave the list
            ' as it was.
            Select Case trav_rminut
                ' Each class has two branches that differ only by type, just as the two lists in
                ' CaricaDimensioni do, so the derived rows look like the rows of the full list.
                Case Resistenza.R030
                    ' Types 1 and 2, and any value other than 3, get the "--" layout.
                    If trav_tiptra <> 3 Then

                        ' Clearing first means the list never mixes rows from two presses of
                        ' Calcola, or from a class chosen earlier.
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        ' These are rows 0 to 3 of the simply supported list.
                        cb_dimens_ricav.Items.Add("80mm/25mm/--")
                        cb_dimens_ricav.Items.Add("120mm/20mm/--")
                        cb_dimens_ricav.Items.Add("160mm/15mm/--")
                        cb_dimens_ricav.Items.Add("200mm/15mm/--")

                        ' Index 0 must be set after the Add calls, because 0 is out of range on an
                        ' empty list. The selection is not stored anywhere. Conferma and Relazione
                        ' only use the fact that Text is then non-empty.
                        cb_dimens_ricav.SelectedIndex = 0
                        ' EndUpdate closes the BeginUpdate above once the first row is selected.
                        cb_dimens_ricav.EndUpdate()
                    Else
                        ' In the type 3 branch, all four rows carry b_w 80 mm.
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("80/25/80 [mm]")
                        cb_dimens_ricav.Items.Add("120/20/80 [mm]")
                        cb_dimens_ricav.Items.Add("160/15/80 [mm]")
                        cb_dimens_ricav.Items.Add("200/15/80 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' R060 lists rows 4 to 7, with b_w 100 mm for type 3.
                Case Resistenza.R060
                    If trav_tiptra <> 3 Then
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("120mm/40mm/--")
                        cb_dimens_ricav.Items.Add("160mm/35mm/--")
                        cb_dimens_ricav.Items.Add("200mm/30mm/--")
                        cb_dimens_ricav.Items.Add("300mm/25mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("120/40/100 [mm]")
                        cb_dimens_ricav.Items.Add("160/35/100 [mm]")
                        cb_dimens_ricav.Items.Add("200/30/100 [mm]")
                        cb_dimens_ricav.Items.Add("300/25/100 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' R090 lists rows 8 to 11, with b_w 110 mm for type 3.
                Case Resistenza.R090
                    If trav_tiptra <> 3 Then
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("150mm/55mm/--")
                        cb_dimens_ricav.Items.Add("200mm/45mm/--")
                        cb_dimens_ricav.Items.Add("300mm/40mm/--")
                        cb_dimens_ricav.Items.Add("400mm/35mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("150/55/110 [mm]")
                        cb_dimens_ricav.Items.Add("200/45/110 [mm]")
                        cb_dimens_ricav.Items.Add("300/40/110 [mm]")
                        cb_dimens_ricav.Items.Add("400/35/110 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' R120 lists rows 12 to 15, with b_w 130 mm for type 3.
                Case Resistenza.R120
                    If trav_tiptra <> 3 Then
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("200mm/65mm/--")
                        cb_dimens_ricav.Items.Add("240mm/60mm/--")
                        cb_dimens_ricav.Items.Add("300mm/55mm/--")
                        cb_dimens_ricav.Items.Add("500mm/50mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("200/65/130 [mm]")
                        cb_dimens_ricav.Items.Add("240/60/130 [mm]")
                        cb_dimens_ricav.Items.Add("300/55/130 [mm]")
                        cb_dimens_ricav.Items.Add("500/50/130 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' R180 lists rows 16 to 19, with b_w 150 mm for type 3.
                Case Resistenza.R180
                    If trav_tiptra <> 3 Then
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("240mm/80mm/--")
                        cb_dimens_ricav.Items.Add("300mm/70mm/--")
                        cb_dimens_ricav.Items.Add("400mm/65mm/--")
                        cb_dimens_ricav.Items.Add("600mm/60mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()


                        cb_dimens_ricav.Items.Add("240/80/150 [mm]")
                        cb_dimens_ricav.Items.Add("300/70/150 [mm]")
                        cb_dimens_ricav.Items.Add("400/65/150 [mm]")
                        cb_dimens_ricav.Items.Add("600/60/150 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' R240 lists rows 20 to 23, the largest sections of the simply supported table, up
                ' to b_min 700 mm, with b_w 170 mm for type 3.
                Case Resistenza.R240
                    If trav_tiptra <> 3 Then
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("280mm/90mm/--")
                        cb_dimens_ricav.Items.Add("350mm/80mm/--")
                        cb_dimens_ricav.Items.Add("500mm/75mm/--")
                        cb_dimens_ricav.Items.Add("700mm/70mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("280/90/170 [mm]")
                        cb_dimens_ricav.Items.Add("350/80/170 [mm]")
                        cb_dimens_ricav.Items.Add("500/75/170 [mm]")
                        cb_dimens_ricav.Items.Add("700/70/170 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
            End Select

        ElseIf trav_tipolo = 1 Then

            ' For the continuous support, the derived lists are slices of the 18-row table: two
            ' rows for R030 to R090 and four for R120 to R240.
            Select Case trav_rminut
                ' Continuous R030 gives rows 0 and 1 of the continuous list.
                Case Resistenza.R030
                    If trav_tiptra <> 3 Then

                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("80mm/15mm/--")
                        cb_dimens_ricav.Items.Add("160mm/12mm/--")

                        ' Index 0 selects the narrowest section of the class, 80mm/15mm/--. It
                        ' only gives the combo a non-empty Text.
                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("80/15/80 [mm]")
                        cb_dimens_ricav.Items.Add("160/12/80 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' Continuous R060 gives rows 2 and 3, 120/25 and 200/12.
                Case Resistenza.R060
                    If trav_tiptra <> 3 Then

                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("120mm/25mm/--")
                        cb_dimens_ricav.Items.Add("200mm/12mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("120/25/100 [mm]")
                        cb_dimens_ricav.Items.Add("200/12/100 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' Continuous R090 gives rows 4 and 5, 150/35 and 250/25.
                Case Resistenza.R090
                    If trav_tiptra <> 3 Then

                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("150mm/35mm/--")
                        cb_dimens_ricav.Items.Add("250mm/25mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("150/35/110 [mm]")
                        cb_dimens_ricav.Items.Add("250/25/110 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' Continuous R120 gives rows 6 to 9, the first class with four continuous rows.
                Case Resistenza.R120
                    If trav_tiptra <> 3 Then

                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("200mm/45mm/--")
                        cb_dimens_ricav.Items.Add("300mm/35mm/--")
                        cb_dimens_ricav.Items.Add("450mm/35mm/--")
                        cb_dimens_ricav.Items.Add("500mm/30mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("200/45/130 [mm]")
                        cb_dimens_ricav.Items.Add("300/35/130 [mm]")
                        cb_dimens_ricav.Items.Add("450/35/130 [mm]")
                        cb_dimens_ricav.Items.Add("500/30/130 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' Continuous R180 gives rows 10 to 13, with b_min from 240 mm to 600 mm.
                Case Resistenza.R180
                    If trav_tiptra <> 3 Then

                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("240mm/60mm/--")
                        cb_dimens_ricav.Items.Add("400mm/50mm/--")
                        cb_dimens_ricav.Items.Add("550mm/50mm/--")
                        cb_dimens_ricav.Items.Add("600mm/40mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("240/60/150 [mm]")
                        cb_dimens_ricav.Items.Add("400/50/150 [mm]")
                        cb_dimens_ricav.Items.Add("550/50/150 [mm]")
                        cb_dimens_ricav.Items.Add("600/40/150 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
                ' Continuous R240 gives rows 14 to 17, the last four rows of that table.
                Case Resistenza.R240


                    If trav_tiptra <> 3 Then
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("280mm/75mm/--")
                        cb_dimens_ricav.Items.Add("500mm/60mm/--")
                        cb_dimens_ricav.Items.Add("650mm/60mm/--")
                        cb_dimens_ricav.Items.Add("700mm/50mm/--")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    Else
                        cb_dimens_ricav.Items.Clear()
                        cb_dimens_ricav.BeginUpdate()

                        cb_dimens_ricav.Items.Add("280/75/170 [mm]")
                        cb_dimens_ricav.Items.Add("500/60/170 [mm]")
                        cb_dimens_ricav.Items.Add("650/60/170 [mm]")
                        cb_dimens_ricav.Items.Add("700/50/170 [mm]")

                        cb_dimens_ricav.SelectedIndex = 0
                        cb_dimens_ricav.EndUpdate()
                    End If
            End Select
        End If

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        '-----------------------------------------------------------------------------

        If txt_rminuti.Text <> "" Or cb_dimens_ricav.Text <> "" Then
            ' This is the only place trav_fatto is set, and it is never set to False. When neither
            ' box holds a result, it keeps whatever value it had. A result in either box is
            ' enough.
            trav_fatto = True
        End If
        ' Closing without backup_ripristina keeps every value the handlers have already written to
        ' the globals.
        Me.Close()

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        '-----------------------------------------------------------------------------
        backup_ripristina()
        ' The restore runs before Close, so whatever reads the globals after the dialog sees the
        ' values from before it opened.
        Me.Close()
    End Sub

#End Region


#Region "Relazione di calcolo"

    '-----------------------------------------------------------------------------
    Private Sub Relazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relazione.Click
        '-----------------------------------------------------------------------------

        If txt_rminuti.Text <> "" Or cb_dimens_ricav.Text <> "" Then
            ' CreaRelazione is passed with AddressOf and is not called here. It reads the trav_*
            ' values whenever it is invoked. The check above only looks for text in the result
            ' boxes, so it relies on those boxes being emptied whenever an input changes.
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazione, True, True, String.Empty)
        Else
            ' Shown when neither result box holds anything, for example after an input change
            ' emptied them.
            MessageBox.Show("Occorre eseguire il calcolo!", _
                "Attenzione", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    '-----------------------------------------------------------------------------
    Public Function CreaRelazione() As MideVan.RelRelazione
        '-----------------------------------------------------------------------------
        Dim conv As MideVan.UMisConvenzioni = MideVan.UMisConvenzioni.Predefinito
        Dim opz As MideVan.UMis.OpzTesto = MideVan.UMis.OpzTesto.Predefinito
        ' The title and every paragraph are created with R as argument and are never added to R by
        ' any other call here. myP only names the current paragraph, so the report follows the
        ' order of these New calls.
        Dim R As New MideVan.RelRelazione
        ' myP is reassigned for each new paragraph, and text inserted through it goes to the
        ' paragraph created last.
        Dim myP As MideVan.RelEParagrafo
        ' A new RelTesto is created for each subscript or bold piece, so the style set on one
        ' piece is set on that new object only.
        Dim myT As MideVan.RelTesto

        'titolo
        Dim myTitolo As New MideVan.RelETitolo("Metodo tabellare per il calcolo " & _
                          "della resistenza al fuoco secondo l'EN 1992-1-2: 2004", 1, R)

        'Titolo paragrafo:
        myP = New MideVan.RelEParagrafo(R)
        ' An empty paragraph is used as a blank line, here and between the blocks below.
        myP.Inserisci("")

        ' The description is the last text txt_descri_TextChanged stored. An emptied box does not
        ' reach this line, because empty input is never written to trav_descri.
        myP = New MideVan.RelEParagrafo(R)
        myP.Inserisci("Descrizione caso: " & trav_descri)

        myP = New MideVan.RelEParagrafo(R)
        myP.Inserisci("")
        myP = New MideVan.RelEParagrafo(R)
        ' This sentence is built from three Inserisci calls into one paragraph: the lead-in, the
        ' support word and the closing clause.
        myP.Inserisci("Il calcolo in esame riguarda una trave ")
        ' Only supports 0 and 1 add a word. The sentence goes on in the same paragraph, after this
        ' word.
        If trav_tipolo = 0 Then
            myP.Inserisci("semplicemente appoggiata ")
        Else
            If trav_tipolo = 1 Then
                myP.Inserisci("continua ")
            End If
        End If
        ' For a support other than 0 or 1, the sentence runs straight from "trave " to "in cui",
        ' with no support word between.
        myP.Inserisci("in cui deve essere verificato il criterio di capacità portante (R).")
        myP = New MideVan.RelEParagrafo(R)
        myP.Inserisci("")
        ' Mode 1 prints the chosen row and the resistance found. Mode 2 prints the required class
        ' and every row that meets it.
        If trav_calcol = 1 Then
            ' The mode 1 introduction names the inputs: b and a, and also b_w for type 3.
            myP = New MideVan.RelEParagrafo(R)
            ' b_w is named only for type 3, the same rule the lists follow.
            If trav_tiptra = 3 Then
                ' This "b" and the subscript piece that follows join to read b_w, and the text
                ' then continues after it in the same paragraph.
                myP.Inserisci("In base ai valori minimi di b, di b")
                ' "w" as a subscript after "b" gives b with index w. Every such piece calls
                ' StileCrea before its Stile is touched.
                myT = New MideVan.RelTesto("w")
                myT.StileCrea()
                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                myP.Inserisci(myT)
                myP.Inserisci(" e della distanza assiale a ")
            Else
                ' Types other than 3 name only b and a, matching the "--" lists.
                myP.Inserisci("In base ai valori minimi di b e della distanza assiale a ")
            End If

            ' This closing clause is shared by both forms of the introduction.
            myP.Inserisci("delle barre principali sono stati calcolati i minuti " & _
                          "di resistenza R.")

            myP = New MideVan.RelEParagrafo(R)
            ' The data block that follows lists b_min, a and, for type 3, b_w of the stored row.
            myP.Inserisci("Dati:")

            myP = New MideVan.RelEParagrafo(R)
            ' This builds b with subscript "min", then " = ". The Select below appends the value
            ' to this same paragraph.
            myP.Inserisci("b")
            myT = New MideVan.RelTesto("min")
            myT.StileCrea()
            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            myP.Inserisci(myT)
            myP.Inserisci(" = ")

            ' The values below repeat the row texts of CaricaDimensioni by hand. Changing a row
            ' means changing CaricaDimensioni, bt_calcola2 and both Selects of this function
            ' together.
            If trav_tipolo = 0 Then
                ' For example, the Case b160a35bw100_R060, row 5, prints b_min 160 mm, a = 35 mm
                ' and, for type 3, b_w = 100 mm. If the index matches no Case, for example -1 when
                ' no row was chosen, the paragraph stops at "b_min = " and no a line follows.
                Select Case trav_b_a_bw_sa

                    ' The pattern of every Case: b_min goes into the current paragraph, a on a new
                    ' paragraph, and b_w on a third paragraph only for type 3.
                    Case trav_bmin_a_sa.b080a25bw080_R030
                        ' The 80 mm completes the "b_min = " paragraph opened before the Select.
                        myP.Inserisci("80 mm")
                        ' a gets its own paragraph, so b_min, a and b_w each stand on a separate
                        ' line.
                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 25 mm")
                        ' Not trav_tiptra <> 3 is True exactly when trav_tiptra = 3.
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 80 mm ")
                        End If

                    Case trav_bmin_a_sa.b120a20bw080_R030
                        myP.Inserisci("120 mm")
                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 20 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 80 mm ")
                        End If

                    Case trav_bmin_a_sa.b160a15bw080_R030
                        myP.Inserisci("160 mm")
                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 15 mm")

                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 80 mm ")
                        End If

                    Case trav_bmin_a_sa.b200a15bw080_R030
                        myP.Inserisci("200 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 15 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 80 mm ")
                        End If


                    ' The R060 rows start here, with b_w 100 mm for type 3.
                    Case trav_bmin_a_sa.b120a40bw100_R060
                        myP.Inserisci("120 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 40 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 100 mm ")
                        End If

                    Case trav_bmin_a_sa.b160a35bw100_R060
                        myP.Inserisci("160 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 35 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 100 mm ")
                        End If
                    Case trav_bmin_a_sa.b200a30bw100_R060
                        myP.Inserisci("200 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 30 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 100 mm ")
                        End If

                    Case trav_bmin_a_sa.b300a25bw100_R060
                        myP.Inserisci("300 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 25 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 100 mm ")
                        End If

                    ' The R090 rows start here, with b_w 110 mm for type 3.
                    Case trav_bmin_a_sa.b150a55bw110_R090
                        myP.Inserisci("150 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 55 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 110 mm ")
                        End If

                    Case trav_bmin_a_sa.b200a45bw110_R090
                        myP.Inserisci("200 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 45 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 110 mm ")
                        End If

                    Case trav_bmin_a_sa.b300a40bw110_R090
                        myP.Inserisci("300 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 40 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 110 mm ")
                        End If

                    Case trav_bmin_a_sa.b400a35bw110_R090
                        myP.Inserisci("400 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 35 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 110 mm ")
                        End If

                    ' The R120 rows start here, with b_w 130 mm for type 3.
                    Case trav_bmin_a_sa.b200a65bw130_R120
                        myP.Inserisci("200 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 65 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 130 mm ")
                        End If

                    Case trav_bmin_a_sa.b240a60bw130_R120
                        myP.Inserisci("240 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 60 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 130 mm ")
                        End If

                    Case trav_bmin_a_sa.b300a55bw130_R120
                        myP.Inserisci("300 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 55 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 130 mm ")
                        End If

                    Case trav_bmin_a_sa.b500a50bw130_R120
                        myP.Inserisci("500 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 50 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 130 mm ")
                        End If

                    ' The R180 rows start here, with b_w 150 mm for type 3.
                    Case trav_bmin_a_sa.b240a80bw150_R180
                        myP.Inserisci("240 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 80 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 150 mm ")
                        End If

                    Case trav_bmin_a_sa.b300a70bw150_R180
                        myP.Inserisci("300 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 70 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 150 mm ")
                        End If

                    Case trav_bmin_a_sa.b400a65bw150_R180
                        myP.Inserisci("400 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 65 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 150 mm ")
                        End If

                    Case trav_bmin_a_sa.b600a60bw150_R180
                        myP.Inserisci("600 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 60 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 150 mm ")
                        End If

                    ' The R240 rows start here, with b_w 170 mm for type 3. They are the last four
                    ' of the simply supported table.
                    Case trav_bmin_a_sa.b280a90bw170_R240
                        myP.Inserisci("280 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 90 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 170 mm ")
                        End If

                    Case trav_bmin_a_sa.b350a80bw170_R240
                        myP.Inserisci("350 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 80 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 170 mm ")
                        End If

                    Case trav_bmin_a_sa.b500a75bw170_R240
                        myP.Inserisci("500 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 75 mm")
                        If Not trav_tiptra <> 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 170 mm ")
                        End If

                    Case trav_bmin_a_sa.b700a70bw170_R240
                        myP.Inserisci("700 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 70 mm")
                        ' This is the same test as in the other cases, written directly.
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 170 mm ")
                        End If

                End Select
            Else
                ' The continuous support reads its own index, trav_b_a_bw_co.
                If trav_tipolo = 1 Then
                    ' The continuous Cases follow the same pattern: b_min in the open paragraph,
                    ' then a, then b_w for type 3 only.
                    Select Case trav_b_a_bw_co
                        ' This is row 0 of the continuous list, 80/15/80.
                        Case trav_bmin_a_co.b080a15bw080_R030
                            myP.Inserisci("80 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 15 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 80 mm ")
                            End If

                        Case trav_bmin_a_co.b160a12bw080_R030
                            myP.Inserisci("160 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 12 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 80 mm ")
                            End If

                        ' The continuous R060 rows are 120/25 and 200/12.
                        Case trav_bmin_a_co.b120a25bw100_R060
                            myP.Inserisci("120 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 25 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 100 mm ")
                            End If

                        Case trav_bmin_a_co.b200a12bw100_R060
                            myP.Inserisci("200 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 12 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 100 mm ")
                            End If

                        ' The continuous R090 rows are 150/35 and 250/25.
                        Case trav_bmin_a_co.b150a35bw110_R090
                            myP.Inserisci("150 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 35 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 110 mm ")
                            End If

                        Case trav_bmin_a_co.b250a25bw110_R090
                            myP.Inserisci("250 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 25 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 110 mm ")
                            End If

                        ' The continuous R120 rows begin here, four of them, from 200/45 to
                        ' 500/30.
                        Case trav_bmin_a_co.b200a45bw130_R120
                            myP.Inserisci("200 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 45 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 130 mm ")
                            End If

                        Case trav_bmin_a_co.b300a35bw130_R120
                            myP.Inserisci("300 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 35 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 130 mm ")
                            End If

                        Case trav_bmin_a_co.b450a35bw130_R120
                            myP.Inserisci("450 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 35 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 130 mm ")
                            End If

                        Case trav_bmin_a_co.b500a30bw130_R120
                            myP.Inserisci("500 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 30 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 130 mm ")
                            End If

                        ' The continuous R180 rows begin here, from 240/60 to 600/40.
                        Case trav_bmin_a_co.b240a60bw150_R180
                            myP.Inserisci("240 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 60 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 150 mm ")
                            End If

                        Case trav_bmin_a_co.b400a50bw150_R180
                            myP.Inserisci("400 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 50 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 150 mm ")
                            End If

                        Case trav_bmin_a_co.b550a50bw150_R180
                            myP.Inserisci("550 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 50 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 150 mm ")
                            End If

                        Case trav_bmin_a_co.b600a40bw150_R180
                            myP.Inserisci("600 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 40 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 150 mm ")
                            End If

                        ' The continuous R240 rows begin here, from 280/75 to 700/50.
                        Case trav_bmin_a_co.b280a75bw170_R240
                            myP.Inserisci("280 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 75 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 170 mm ")
                            End If

                        Case trav_bmin_a_co.b500a60bw170_R240
                            myP.Inserisci("500 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 60 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 170 mm ")
                            End If

                        Case trav_bmin_a_co.b650a60bw170_R240
                            myP.Inserisci("650 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 60 mm")
                            If Not trav_tiptra <> 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 170 mm ")
                            End If

                        Case trav_bmin_a_co.b700a50bw170_R240
                            myP.Inserisci("700 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 50 mm")
                            ' This is the same condition as Not trav_tiptra <> 3 in the other
                            ' Cases.
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 170 mm ")
                            End If

                    End Select
                End If
            End If

            ' A blank line separates the data block from the result sentence.
            myP = New MideVan.RelEParagrafo(R)
            myP.Inserisci("")

            myP = New MideVan.RelEParagrafo(R)
            ' The minutes go into this paragraph as one bold piece.
            myP.Inserisci("La resistenza ricavata è R = ")

            ' trav_rminut is expected to hold one of the six classes here, as set by bt_calcola1.
            Select Case trav_rminut
                ' The class printed is the one in trav_rminut. For example, row 5 of the simply
                ' supported list leads to "60 minuti.".
                Case Resistenza.R030
                    myT = New MideVan.RelTesto("30 minuti.")
                Case Resistenza.R060
                    myT = New MideVan.RelTesto("60 minuti.")
                Case Resistenza.R090
                    myT = New MideVan.RelTesto("90 minuti.")
                Case Resistenza.R120
                    myT = New MideVan.RelTesto("120 minuti.")
                Case Resistenza.R180
                    myT = New MideVan.RelTesto("180 minuti.")
                Case Resistenza.R240
                    myT = New MideVan.RelTesto("240 minuti.")

            End Select
            ' Only the minutes text becomes bold; the lead-in text stays plain.
            myT.StileCrea()
            myT.Stile.Grassetto = True
            ' The bold minutes piece goes into the same paragraph, after "R = ".
            myP.Inserisci(myT)

        ElseIf trav_calcol = 2 Then
            ' In mode 2 the support and type decide the rows; trav_rminut decides the class.
            myP = New MideVan.RelEParagrafo(R)
            ' In the mode 2 introduction the class is the input and the sections are the output,
            ' the reverse of mode 1.
            myP.Inserisci("In base ai minuti di resistenza R sono stati calcolati ")
            If trav_tiptra = 3 Then
                myP.Inserisci("i valori minimi di b, di b")
                myT = New MideVan.RelTesto("w")
                myT.StileCrea()
                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                myP.Inserisci(myT)
                myP.Inserisci(" e della distanza assiale delle barre principali.")
            Else
                myP.Inserisci("i valori minimi di b e della distanza assiale a delle barre principali.")
            End If

            myP = New MideVan.RelEParagrafo(R)
            ' The class is the one chosen in cb_rminuti.
            myP.Inserisci("La resistenza richiesta è di ")
            ' A trav_rminut outside the six classes leaves "La resistenza richiesta è di " with no
            ' value after it.
            Select Case trav_rminut
                Case Resistenza.R030
                    myP.Inserisci("30 minuti.")

                Case Resistenza.R060
                    myP.Inserisci("60 minuti.")
                Case Resistenza.R090
                    myP.Inserisci("90 minuti.")
                Case Resistenza.R120
                    myP.Inserisci("120 minuti.")
                Case Resistenza.R180
                    myP.Inserisci("180 minuti.")
                Case Resistenza.R240
                    myP.Inserisci("240 minuti.")

            End Select

            myP = New MideVan.RelEParagrafo(R)
            myP.Inserisci("")

            myP = New MideVan.RelEParagrafo(R)
            ' This is the heading of the list. Each row below is b_min, a and, for type 3, b_w,
            ' with a blank paragraph between rows.
            myP.Inserisci("I valori ottenuti sono:")

            ' Every row of the required class is printed, not only the row left selected in
            ' cb_dimens_ricav. The values repeat those listed by bt_calcola2.
            If trav_tipolo = 0 Then
                ' Simply supported classes have four rows each. A class outside the six prints the
                ' heading with no rows.
                Select Case trav_rminut

                    ' R030 prints 80/25, 120/20, 160/15 and 200/15, in the order bt_calcola2 lists
                    ' them.
                    Case Resistenza.R030

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("80 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 25 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 80 mm ")
                        End If

                        ' The blank paragraph separates one row from the next.
                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("120 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 20 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 80 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("160 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 15 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 80 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("200 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 15 mm")
                        ' For types other than 3, the Case ends after the last row's a. Type 3
                        ' goes on to the b_w lines below. The output is the same as with the If
                        ' blocks used for the earlier rows.
                        If trav_tiptra <> 3 Then
                            Exit Select
                        End If
                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("w")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)

                        myP.Inserisci(" = 80 mm ")

                    ' R060 prints 120/40, 160/35, 200/30 and 300/25, matching bt_calcola2 in
                    ' order.
                    Case Resistenza.R060

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("120 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 40 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 100 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("160 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 35 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 100 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("200 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 30 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 100 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("300 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 25 mm")
                        ' Exit Select leaves the Case after the last a line, and the b_w lines
                        ' below run only for type 3.
                        If trav_tiptra <> 3 Then
                            Exit Select
                        End If
                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("w")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)

                        myP.Inserisci(" = 100 mm ")

                    ' R090 prints 150/55, 200/45, 300/40 and 400/35, with b_w 110 mm for type 3.
                    Case Resistenza.R090

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("150 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 55 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 110 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("200 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 45 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 110 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("300 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 40 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 110 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("400 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 35 mm")
                        If trav_tiptra <> 3 Then
                            Exit Select
                        End If
                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("w")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)

                        myP.Inserisci(" = 110 mm ")

                    ' R120 prints 200/65, 240/60, 300/55 and 500/50, with b_w 130 mm for type 3.
                    Case Resistenza.R120

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("200 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 65 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 130 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("240 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 60 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 130 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("300 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 55 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 130 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("500 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 50 mm")
                        If trav_tiptra <> 3 Then
                            Exit Select
                        End If
                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("w")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)

                        myP.Inserisci(" = 130 mm ")

                    ' R180 prints 240/80, 300/70, 400/65 and 600/60, with b_w 150 mm for type 3.
                    Case Resistenza.R180

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("240 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 80 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 150 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("300 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 70 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 150 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("400 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 65 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 150 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("600 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 60 mm")
                        If trav_tiptra <> 3 Then
                            Exit Select
                        End If
                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("w")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)

                        myP.Inserisci(" = 150 mm ")

                    ' R240 prints 280/90, 350/80, 500/75 and 700/70, with b_w 170 mm for type 3.
                    Case Resistenza.R240

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("280 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 90 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 170 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("350 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 80 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 170 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("500 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 75 mm")
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 170 mm ")
                        End If

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("b")
                        myT = New MideVan.RelTesto("min")
                        myT.StileCrea()
                        myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                        myP.Inserisci(myT)
                        myP.Inserisci(" = ")
                        myP.Inserisci("700 mm")

                        myP = New MideVan.RelEParagrafo(R)
                        myP.Inserisci("a = 70 mm")
                        ' The R240 Case ends with the If form instead of Exit Select, and the
                        ' output is the same.
                        If trav_tiptra = 3 Then
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 170 mm ")
                        End If

                End Select
            Else
                ' The continuous support prints two rows each for R030, R060 and R090, and four
                ' rows each for R120 to R240.
                If trav_tipolo = 1 Then
                    Select Case trav_rminut

                        ' Continuous R030 prints two rows, 80/15 and 160/12.
                        Case Resistenza.R030

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("80 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 15 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 80 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("160 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 12 mm")
                            ' This is the same early exit as in the simply supported branch: b_w
                            ' follows only for type 3.
                            If trav_tiptra <> 3 Then
                                Exit Select
                            End If
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 80 mm ")

                        ' Continuous R060 prints 120/25 and 200/12.
                        Case Resistenza.R060

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("120 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 25 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 100 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("200 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 12 mm")
                            If trav_tiptra <> 3 Then
                                Exit Select
                            End If
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 100 mm ")

                        ' Continuous R090 prints 150/35 and 250/25.
                        Case Resistenza.R090

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("150 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 35 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 110 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("250 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 25 mm")
                            If trav_tiptra <> 3 Then
                                Exit Select
                            End If
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 110 mm ")

                        ' Continuous R120 prints four rows: 200/45, 300/35, 450/35 and 500/30.
                        Case Resistenza.R120

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("200 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 45 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 130 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("300 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 35 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 130 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("450 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 35 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 130 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("500 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 30 mm")
                            If trav_tiptra <> 3 Then
                                Exit Select
                            End If
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 130 mm ")

                        ' Continuous R180 prints 240/60, 400/50, 550/50 and 600/40.
                        Case Resistenza.R180

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("240 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 60 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 150 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("400 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 50 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 150 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("550 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 50 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 150 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("600 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 40 mm")
                            If trav_tiptra <> 3 Then
                                Exit Select
                            End If
                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("w")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)

                            myP.Inserisci(" = 150 mm ")

                        ' Continuous R240 prints 280/75, 500/60, 650/60 and 700/50, and ends with
                        ' the If form like the simply supported R240 Case.
                        Case Resistenza.R240

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("280 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 75 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 170 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("500 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 60 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 170 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("650 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 60 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 170 mm ")
                            End If

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("b")
                            myT = New MideVan.RelTesto("min")
                            myT.StileCrea()
                            myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                            myP.Inserisci(myT)
                            myP.Inserisci(" = ")
                            myP.Inserisci("700 mm")

                            myP = New MideVan.RelEParagrafo(R)
                            myP.Inserisci("a = 50 mm")
                            If trav_tiptra = 3 Then
                                myP = New MideVan.RelEParagrafo(R)
                                myP.Inserisci("b")
                                myT = New MideVan.RelTesto("w")
                                myT.StileCrea()
                                myT.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
                                myP.Inserisci(myT)

                                myP.Inserisci(" = 170 mm ")
                            End If

                    End Select
                End If
            End If

        End If

        ' A blank paragraph comes before the source sentence, in both modes.
        myP = New MideVan.RelEParagrafo(R)
        myP.Inserisci("")

        ' The source sentence is the last paragraph of the report.
        myP = New MideVan.RelEParagrafo(R)
        ' The table number follows trav_tipolo: 5.5 for simply supported (0) and 5.6 for
        ' continuous (1). Any other value leaves this paragraph empty.
        If trav_tipolo = 0 Then
            myP.Inserisci("Tali valori sono stati ricavati dalla tabella 5.5 " & _
                          "(Cap. 5.6) dell'EN 1992-1-2:2004.")
        ElseIf trav_tipolo = 1 Then
            myP.Inserisci("Tali valori sono stati ricavati dalla tabella 5.6 " & _
                          "(Cap. 5.6) dell'EN 1992-1-2:2004.")
        End If

        'Stileparagrafo
        Dim myStilePar As New MideVan.RelStilePar
        ' ParApplicaStile receives only this name, so the two strings must stay identical.
        myStilePar.Nome = "MideVan Paragrafo"
        ' The paragraph style is justified, and the next lines give its text a named font, Arial,
        ' at height 10.
        myStilePar.Allineamento = MideVan.RelStilePar.RelAllTesto.Giustificato
        myStilePar.StileTesto.CarTipo = MideVan.RelStileTes.RelCarTipo.Nome
        myStilePar.StileTesto.CarNome = "Arial"
        myStilePar.StileTesto.CarAltezza = 10
        ' The style is put into R's style list before ParApplicaStile looks it up by name.
        R.Stili.StiParInserisci(myStilePar)
        ' This runs after the last paragraph has been created, so the whole report is covered.
        R.ParApplicaStile(myStilePar.Nome)

        'Fine
        Return R

    End Function

#End Region

End Class

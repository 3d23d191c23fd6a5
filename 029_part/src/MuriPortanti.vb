Imports MideVan
Imports MideVan.Rel
Imports MideVan.RelStileTes
Imports MideVan.RelStilePar
Imports MideVan.Dat
''' <summary>
''' Dialog that checks a load-bearing wall for fire with a tabular method. It takes the axial load
''' in fire and the axial resistance at normal temperature, reduces their ratio to one of two table
''' factors, 0.35 or 0.7, and uses that factor and the number of exposed sides to pick one of four
''' thickness/axis distance tables. In mode 1 a chosen table row gives the REI minutes, and in mode
''' 2 a chosen REI gives the row. All inputs and results are kept in the murP_* variables: the form
''' copies them on load, writes them as the user edits, restores them on Annulla and reads them when
''' CreaRelazione builds the report. The intended order is to enter both loads, press
''' Calcola_fattore (which unlocks the method buttons), pick sides and method, then run the matching
''' lookup before Conferma or Relazione; any later load edit sends the user back to Calcola_fattore.
''' </summary>
Public Class MuriPortanti

    ''' <summary>
    ''' When True, the TextChanged and cb_smin_a handlers return at once. This lets
    ''' AggiornaControlli rewrite the controls without re-parsing the text or clearing computed
    ''' results.
    ''' </summary>
    Dim b_eventoff As Boolean

    'variabili di backup
    Dim bk_murP_nfuoco As Double
    ''' <summary>
    ''' Each bk_ field is paired one to one with a murP_* value: backup_crea fills them and
    ''' backup_ripristina copies them back in the same pairing. A new murP_* value that Annulla
    ''' should undo needs a field here and a line in both methods.
    ''' </summary>
    Dim bk_murP_nresis As Double
    Dim bk_murP_calcol As Integer
    Dim bk_murP_nrlati As Integer
    ''' <summary>
    ''' One remembered row is backed up per table, because each of the four tables keeps its own
    ''' selection and any of them may change during the session.
    ''' </summary>
    Dim bk_murP_sa_035_1l As smin_a_mu035_1l
    Dim bk_murP_sa_035_2l As smin_a_mu035_2l
    Dim bk_murP_sa_070_1l As smin_a_mu070_1l
    Dim bk_murP_sa_070_2l As smin_a_mu070_2l
    ''' <summary>
    ''' murP_muutil is restored together with the rows and the REI, so after Annulla the factor
    ''' again matches the table those values were chosen in.
    ''' </summary>
    Dim bk_murP_rminut As Resistenza
    Dim bk_murP_descri As String
    Dim bk_murP_muutil As Double

    ''' <summary>
    ''' Runs once per opening, before the user can interact, so the backup reflects the values the
    ''' caller left in murP_*.
    ''' </summary>
    Private Sub MuriPortanti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The backup must be taken before any handler writes murP_*. Annulla restores exactly
        ' these values.
        backup_crea()

        b_eventoff = True

        ' Setting the radio buttons here raises their CheckedChanged handlers. A saved method of 1
        ' or 2 therefore already loads its list at this point, with the remembered row or REI
        ' preselected.
        AggiornaControlli()

        ' The method choice stays disabled until Calcola_fattore_Click has set murP_muutil.
        ' Editing either load re-disables it.
        rb_calcola_resist.Enabled = False
        rb_calcola_dimensioni.Enabled = False

        b_eventoff = False
    End Sub

    'Crea i backup delle variabili utente
    Private Sub backup_crea()
        bk_murP_nfuoco = murP_nfuoco
        bk_murP_nresis = murP_nresis
        bk_murP_calcol = murP_calcol
        bk_murP_nrlati = murP_nrlati
        bk_murP_sa_035_1l = murP_sa_035_1l
        bk_murP_sa_035_2l = murP_sa_035_2l
        bk_murP_sa_070_1l = murP_sa_070_1l
        bk_murP_sa_070_2l = murP_sa_070_2l
        bk_murP_rminut = murP_rminut
        ' The snapshot stays valid because the description handler replaces the murP_descri
        ' reference with a new string instead of changing the text in place.
        bk_murP_descri = murP_descri
        bk_murP_muutil = murP_muutil
    End Sub

    'Ripristina le variabili contenenti dati di backup (da usarsi per l'Annulla)
    Private Sub backup_ripristina()

        ' Called only from Annulla_Click, and the form closes right after, so the controls are not
        ' refreshed from the restored values.
        murP_nfuoco = bk_murP_nfuoco
        murP_nresis = bk_murP_nresis
        murP_calcol = bk_murP_calcol
        murP_nrlati = bk_murP_nrlati
        murP_sa_035_1l = bk_murP_sa_035_1l
        murP_sa_035_2l = bk_murP_sa_035_2l
        murP_sa_070_1l = bk_murP_sa_070_1l
        murP_sa_070_2l = bk_murP_sa_070_2l
        murP_rminut = bk_murP_rminut
        murP_descri = bk_murP_descri
        murP_muutil = bk_murP_muutil

    End Sub

    'Si usa per aggiornare tutto
    Public Sub AggiornaControlli()

        ' The flag is cleared at the end whatever its value on entry, so a caller that had set
        ' b_eventoff finds it False after this returns. In MuriPortanti_Load the flag is already
        ' False before its own reset.
        b_eventoff = True

        ' Every control is filled with b_eventoff set, so the text handlers do not see these
        ' writes as user edits.
        txt_nfuoco.Text = murP_nfuoco.ToString
        ' An empty message removes the error icon, so a box reverted on Leave also loses any mark
        ' left by a failed parse.
        Err_Prov.SetError(txt_nfuoco, "")

        txt_nresist.Text = murP_nresis.ToString
        Err_Prov.SetError(txt_nresist, "")

        ' Values other than 1 or 2 leave both side buttons as they are.
        If murP_nrlati = 1 Then
            ' These assignments raise the unguarded CheckedChanged handlers only when Checked
            ' actually changes. The handlers then store the same side count and clear both result
            ' boxes.
            rb_duelati.Checked = False
            rb_solounlato.Checked = True
        ElseIf murP_nrlati = 2 Then
            rb_duelati.Checked = True
            rb_solounlato.Checked = False
        End If

        ' A value of 1 means REI from thickness/axis distance, and 2 means thickness/axis distance
        ' from REI. The same value picks the report section. Other values leave the group boxes
        ' unchanged.
        If murP_calcol = 1 Then
            ' When this changes Checked, rb_calcola_resist_CheckedChanged reloads cb_smin_a for
            ' the current murP_muutil. Because b_eventoff is set, that reload does not write the
            ' row back or clear txt_rminuti.
            rb_calcola_resist.Checked = True
            rb_calcola_dimensioni.Checked = False
            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False
        ElseIf murP_calcol = 2 Then
            ' When this changes Checked, rb_calcola_dimensioni_CheckedChanged reloads cb_rminuti.
            ' Its selection handler has no b_eventoff guard, so it clears txt_smin_a even here.
            rb_calcola_dimensioni.Checked = True
            rb_calcola_resist.Checked = False
            gb_calcola_dimensioni.Enabled = True
            gb_calcola_resist.Enabled = False
        End If

        ' The empty-text check runs only on user edits, so an empty starting description is shown
        ' without an error mark.
        txt_descri.Text = murP_descri
        Err_Prov.SetError(txt_descri, "")

        b_eventoff = False
    End Sub


#Region "Controlli"

    ''' <summary>
    ''' The text is parsed on every keystroke with Double.Parse, which uses the current culture's
    ''' decimal separator. Unparsable text or a value not above zero is flagged and leaves
    ''' murP_nfuoco at its last accepted value.
    ''' </summary>
    Private Sub txt_nfuoco_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nfuoco.TextChanged
        If b_eventoff Then Exit Sub

        ' The mark is cleared first, so each keystroke starts clean and only the check that fails
        ' below sets a new one.
        Err_Prov.SetError(txt_nfuoco, "")

        Dim res As Double

        Try
            ' An empty box, or a lone sign or separator while typing, throws FormatException. The
            ' exception message goes to the error icon and murP_nfuoco is left untouched.
            res = Double.Parse(txt_nfuoco.Text)
        Catch ex As Exception
            Err_Prov.SetError(txt_nfuoco, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try

        ' A zero typed on the way to a longer number is flagged until the text parses to a
        ' positive value.
        If res <= 0 Then
            Err_Prov.SetError(txt_nfuoco, "Valore non corretto")
            Exit Sub
        End If

        murP_nfuoco = res
        ' A new load invalidates the factor and both lookups. They are cleared until Calcola is
        ' pressed again.
        txt_muficalcolato.Text = ""
        txt_mufiutilizzato.Text = ""
        txt_rminuti.Text = ""
        txt_smin_a.Text = ""

        ' murP_muutil itself is not reset here and changes only when Calcola_fattore_Click runs
        ' again. The lists in cb_smin_a and cb_rminuti keep their items.
        rb_calcola_resist.Enabled = False
        rb_calcola_dimensioni.Enabled = False
    End Sub

    ''' <summary>
    ''' The box is rewritten from murP_nfuoco, so an invalid entry reverts to the last accepted
    ''' value on leaving. AggiornaControlli raises b_eventoff, so this rewrite does not clear the
    ''' results.
    ''' </summary>
    Private Sub txt_nfuoco_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nfuoco.Leave
        AggiornaControlli()
    End Sub

    ''' <summary>
    ''' This follows the same rules as txt_nfuoco: only a positive parsed value replaces
    ''' murP_nresis, and a change clears all derived results.
    ''' </summary>
    Private Sub txt_nresist_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nresist.TextChanged
        If b_eventoff Then Exit Sub

        ' As in the load-in-fire box, clearing the mark first leaves only the failing check's
        ' message.
        Err_Prov.SetError(txt_nresist, "")

        Dim res As Double

        Try
            res = Double.Parse(txt_nresist.Text)
        Catch ex As Exception
            Err_Prov.SetError(txt_nresist, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try

        ' Once a value has been accepted here, murP_nresis is positive, so the division in
        ' Calcola_fattore_Click cannot hit zero unless the starting value was already zero.
        If res <= 0 Then
            Err_Prov.SetError(txt_nresist, "Valore non corretto")
            Exit Sub
        End If

        murP_nresis = res
        txt_muficalcolato.Text = ""
        txt_mufiutilizzato.Text = ""
        txt_rminuti.Text = ""
        txt_smin_a.Text = ""

        ' The method buttons stay disabled until Calcola_fattore_Click runs again with the new
        ' resistance.
        rb_calcola_resist.Enabled = False
        rb_calcola_dimensioni.Enabled = False

    End Sub

    ''' <summary>
    ''' Reverts an invalid entry to the last accepted murP_nresis.
    ''' </summary>
    Private Sub txt_nresist_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nresist.Leave
        AggiornaControlli()
    End Sub

    ''' <summary>
    ''' mu = Ned,fi / Nrd, using the last accepted positive values. For example, 35000 / 100000 =
    ''' 0.350 is shown to three decimals, and the table factor is shown to two. A zero Nrd gives
    ''' Infinity or NaN, and both map to 0.7.
    ''' </summary>
    Private Sub Calcola_fattore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calcola_fattore.Click

        ' Both operands are Double, so there is no integer division. A load in fire larger than
        ' the resistance gives a ratio above 1, which still snaps to 0.7.
        Dim mu_calcolo As Double = murP_nfuoco / murP_nresis
        ' N3 rounds to three decimals and adds the current culture's separators. For example, a
        ' ratio of 1.23456 shows as 1.235.
        txt_muficalcolato.Text = String.Format("{0:N3}", mu_calcolo)
        ' The snapped factor is stored instead of the ratio, because every table test elsewhere
        ' compares murP_muutil for equality with 0.35 or 0.7.
        murP_muutil = CalcolaMu(mu_calcolo)
        ' N2 shows the factor as 0.35 or 0.70.
        txt_mufiutilizzato.Text = String.Format("{0:N2}", murP_muutil)
        ' This is the only place that enables the method buttons, so after any load edit a method
        ' can be chosen again only by recomputing the factor.
        rb_calcola_resist.Enabled = True
        rb_calcola_dimensioni.Enabled = True

        ' With murP_calcol still 0 or any other value, neither group is enabled and no list is
        ' loaded. The user then picks a method with the buttons just enabled, and their handlers
        ' load the list.
        If murP_calcol = 1 Then
            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False
            Carica_smin_a(murP_muutil)
        ElseIf murP_calcol = 2 Then
            gb_calcola_dimensioni.Enabled = True
            gb_calcola_resist.Enabled = False
            ' The REI list is the same for every table, so it does not need the factor. The factor
            ' is used only when bt_calcola2_Click picks the row.
            CaricaResistenza()
        End If
        ' The factor may have switched tables, so any earlier result no longer applies.
        txt_rminuti.Text = ""
        txt_smin_a.Text = ""
    End Sub

    ''' <summary>
    ''' Only two tables exist, so the ratio is snapped to one of them. Any ratio up to and including
    ''' 0.35 uses 0.35, and anything larger uses 0.7, even ratios above 0.7. For example,
    ''' 30000/100000 = 0.30 gives 0.35, and 40000/100000 = 0.40 gives 0.70. A NaN ratio fails the
    ''' test and gives 0.7.
    ''' </summary>
    Public Function CalcolaMu(ByVal mu As Double) As Double
        ' The boundary is inclusive. 35000/100000 rounds to the same Double as the literal 0.35,
        ' so that ratio gives 0.35, while 35001/100000 gives 0.7.
        If (mu <= 0.35) Then
            CalcolaMu = 0.35
        Else
            CalcolaMu = 0.7
        End If
    End Function

    ''' <summary>
    ''' CheckedChanged fires on both buttons of the pair, so only the button becoming checked acts.
    ''' There is no b_eventoff guard, so AggiornaControlli also triggers this.
    ''' </summary>
    Private Sub rb_solounlato_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_solounlato.CheckedChanged
        If rb_solounlato.Checked Then
            murP_nrlati = 1
            ' Both results are cleared because a different side count selects a different table.
            txt_rminuti.Text = ""
            txt_smin_a.Text = ""
            ' Only mode 1 reloads a list, because the thickness/axis rows differ per table, while
            ' in mode 2 the REI list is the same for all tables. If murP_muutil is neither table
            ' value, for example before the factor was ever computed, the list comes back empty.
            If murP_calcol = 1 Then Carica_smin_a(murP_muutil)
        End If
    End Sub

    ''' <summary>
    ''' Two-sides counterpart of rb_solounlato_CheckedChanged, with the same clearing and the same
    ''' mode 1 reload for the two-sides table.
    ''' </summary>
    Private Sub rb_duelati_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_duelati.CheckedChanged
        If rb_duelati.Checked Then
            murP_nrlati = 2
            txt_rminuti.Text = ""
            txt_smin_a.Text = ""
            If murP_calcol = 1 Then Carica_smin_a(murP_muutil)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the numeric boxes, a description edit clears no result, because the text is only
    ''' copied into the report's case description line.
    ''' </summary>
    Private Sub txt_descri_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_descri.TextChanged
        If b_eventoff Then Exit Sub

        Err_Prov.SetError(txt_descri, "")

        Dim res As String

        Try
            res = txt_descri.Text
        Catch ex As Exception
            Err_Prov.SetError(txt_descri, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try

        ' An empty description is flagged and murP_descri keeps its previous text.
        If res = "" Then
            Err_Prov.SetError(txt_descri, "Testo non inserito!")
            Exit Sub
        End If

        ' Each keystroke stores the whole current text, so the last non-empty text typed is what
        ' the report prints.
        murP_descri = res
    End Sub

    ''' <summary>
    ''' On leaving, the box is rewritten from murP_descri, so a cleared box shows the last accepted
    ''' text again.
    ''' </summary>
    Private Sub txt_descri_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_descri.Leave
        AggiornaControlli()
    End Sub

    ''' <summary>
    ''' Each list item's position must equal the numeric value of the matching smin_a_* enum member,
    ''' because the selection is stored as SelectedIndex and later read back as the enum. Keep the
    ''' insertion order in step with the enum. The 0.35 / two-sides table has five rows and the
    ''' other three have six.
    ''' </summary>
    Public Sub Carica_smin_a(ByVal mu As Double)
        ' Called by Calcola_fattore_Click, the side buttons and the mode 1 button. Each call
        ' rebuilds the list, so the rows belong to the table chosen by mu and murP_nrlati at the
        ' moment of the call.
        cb_smin_a.Items.Clear()

        cb_smin_a.Items.Clear()
        ' A mu other than 0.35 or 0.7, or a side count other than 1 or 2, leaves the list empty.
        If mu = 0.35 And murP_nrlati = 1 Then
            ' Each item reads thickness/axis distance, the same pair the report prints as Spessore
            ' and Copriferro. BeginUpdate holds redrawing until EndUpdate.
            cb_smin_a.BeginUpdate()
            cb_smin_a.Items.Add("100mm/10mm")
            cb_smin_a.Items.Add("110mm/10mm")
            cb_smin_a.Items.Add("120mm/20mm")
            cb_smin_a.Items.Add("150mm/25mm")
            cb_smin_a.Items.Add("180mm/40mm")
            cb_smin_a.Items.Add("230mm/55mm")
            ' Assigning SelectedIndex raises cb_smin_a_SelectedIndexChanged, which writes the same
            ' index back and clears txt_rminuti. An index outside the list raises
            ' ArgumentOutOfRangeException.
            cb_smin_a.SelectedIndex = murP_sa_035_1l
            cb_smin_a.EndUpdate()
        ElseIf mu = 0.35 And murP_nrlati = 2 Then
            cb_smin_a.BeginUpdate()
            cb_smin_a.Items.Add("120mm/10mm")
            cb_smin_a.Items.Add("140mm/10mm")
            cb_smin_a.Items.Add("160mm/25mm")
            cb_smin_a.Items.Add("200mm/45mm")
            cb_smin_a.Items.Add("250mm/55mm")
            ' Under AggiornaControlli the flag is set, so the selection handler returns at once in
            ' every branch and neither writes the row back nor clears txt_rminuti.
            cb_smin_a.SelectedIndex = murP_sa_035_2l
            cb_smin_a.EndUpdate()
        ElseIf mu = 0.7 And murP_nrlati = 1 Then
            cb_smin_a.BeginUpdate()
            cb_smin_a.Items.Add("120mm/10mm")
            cb_smin_a.Items.Add("130mm/10mm")
            cb_smin_a.Items.Add("140mm/25mm")
            cb_smin_a.Items.Add("160mm/35mm")
            cb_smin_a.Items.Add("210mm/50mm")
            cb_smin_a.Items.Add("270mm/60mm")
            ' For example, a remembered murP_sa_070_1l of 3 preselects the fourth item,
            ' 160mm/35mm.
            cb_smin_a.SelectedIndex = murP_sa_070_1l
            cb_smin_a.EndUpdate()
        ElseIf mu = 0.7 And murP_nrlati = 2 Then
            cb_smin_a.BeginUpdate()
            cb_smin_a.Items.Add("120mm/10mm")
            cb_smin_a.Items.Add("140mm/10mm")
            cb_smin_a.Items.Add("170mm/25mm")
            cb_smin_a.Items.Add("220mm/35mm")
            cb_smin_a.Items.Add("270mm/55mm")
            cb_smin_a.Items.Add("350mm/60mm")
            ' A remembered murP_sa_070_2l of 5 preselects the last row, 350mm/60mm.
            cb_smin_a.SelectedIndex = murP_sa_070_2l
            cb_smin_a.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' The item position must equal the Resistenza value (R030 first, R240 last), because
    ''' cb_rminuti_SelectedIndexChanged stores SelectedIndex straight into murP_rminut.
    ''' </summary>
    Public Sub CaricaResistenza()
        ' The list does not depend on mu or on the side count, so one list serves all four tables,
        ' and only the preselected item carries over between calls. By the order below, a stored
        ' R120 (fourth item, index 3) preselects 120 minuti.
        cb_rminuti.Items.Clear()
        cb_rminuti.BeginUpdate()
        cb_rminuti.Items.Add("30 minuti")
        cb_rminuti.Items.Add("60 minuti")
        cb_rminuti.Items.Add("90 minuti")
        cb_rminuti.Items.Add("120 minuti")
        cb_rminuti.Items.Add("180 minuti")
        cb_rminuti.Items.Add("240 minuti")
        ' Assigning SelectedIndex raises cb_rminuti_SelectedIndexChanged, which is not guarded by
        ' b_eventoff. It stores the same value and clears txt_smin_a.
        cb_rminuti.SelectedIndex = murP_rminut
        cb_rminuti.EndUpdate()
    End Sub
#End Region

    ''' <summary>
    ''' Mode 1 means the user picks a row and bt_calcola1_Click gives the REI. The list is loaded
    ''' for the current murP_muutil, so it fills only once Calcola_fattore_Click has stored 0.35 or
    ''' 0.7.
    ''' </summary>
    Private Sub rb_calcola_resist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_resist.CheckedChanged
        If rb_calcola_resist.Checked Then
            ' The CheckedChanged of the other button runs too, but it acts only when its own
            ' button is checked.
            murP_calcol = 1
            gb_calcola_resist.Enabled = True
            rb_calcola_dimensioni.Checked = False
            gb_calcola_dimensioni.Enabled = False
            Carica_smin_a(murP_muutil)
        End If
    End Sub

    ''' <summary>
    ''' Mode 2 means the user picks an REI and bt_calcola2_Click gives the row. The REI list fills
    ''' whatever murP_muutil holds, because the factor is read only when the lookup runs.
    ''' </summary>
    Private Sub rb_calcola_dimensioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_dimensioni.CheckedChanged
        If rb_calcola_dimensioni.Checked Then
            murP_calcol = 2
            rb_calcola_resist.Checked = False
            gb_calcola_resist.Enabled = False
            gb_calcola_dimensioni.Enabled = True
            CaricaResistenza()
        End If
    End Sub

    ''' <summary>
    ''' Each table keeps its own remembered row, so switching mu or sides and back restores the
    ''' earlier choice. The shown REI is cleared because it belonged to the previous row.
    ''' </summary>
    Private Sub cb_smin_a_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_smin_a.SelectedIndexChanged
        ' The guard is needed because Carica_smin_a sets SelectedIndex while AggiornaControlli has
        ' b_eventoff raised. Only user picks, and list loads made outside AggiornaControlli, store
        ' the row.
        If b_eventoff Then Exit Sub

        ' These equality tests work because CalcolaMu returns exactly the literals 0.35 and 0.7. A
        ' murP_muutil holding any other value matches no branch, so the selection is not stored.
        If murP_muutil = 0.35 And murP_nrlati = 1 Then
            ' For example, with factor 0.35 and one side, choosing 150mm/25mm (the fourth item)
            ' stores 3 here, which bt_calcola1_Click reads as s150a25.
            murP_sa_035_1l = cb_smin_a.SelectedIndex
        ElseIf murP_muutil = 0.35 And murP_nrlati = 2 Then
            murP_sa_035_2l = cb_smin_a.SelectedIndex
        ElseIf murP_muutil = 0.7 And murP_nrlati = 1 Then
            murP_sa_070_1l = cb_smin_a.SelectedIndex
        ElseIf murP_muutil = 0.7 And murP_nrlati = 2 Then
            murP_sa_070_2l = cb_smin_a.SelectedIndex
        End If

        ' Only the REI result is cleared. txt_smin_a holds the mode 2 result and is left as it is.
        txt_rminuti.Text = ""
    End Sub

    ''' <summary>
    ''' This is the forward lookup: the stored row of the current table gives the REI minutes. It
    ''' also sets murP_rminut, which the report prints. For example, mu 0.7, two sides, 170mm/25mm
    ''' gives REI 90.
    ''' </summary>
    Private Sub bt_calcola1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola1.Click
        ' These branch tests match Carica_smin_a, so the stored row read here is the one selected
        ' in the list on screen. If no branch or case matches, for example before the factor is
        ' computed, txt_rminuti stays empty and murP_rminut keeps its value.
        If (murP_muutil = 0.35 And murP_nrlati = 1) Then
            Select Case murP_sa_035_1l
                Case smin_a_mu035_1l.s100a10
                    txt_rminuti.Text = "REI 30 minuti"
                    ' Writing murP_rminut here also changes the REI that CaricaResistenza
                    ' preselects if the user later switches to mode 2.
                    murP_rminut = Resistenza.R030

                Case smin_a_mu035_1l.s110a10
                    txt_rminuti.Text = "REI 60 minuti"
                    murP_rminut = Resistenza.R060

                Case smin_a_mu035_1l.s120a20
                    txt_rminuti.Text = "REI 90 minuti"
                    murP_rminut = Resistenza.R090

                Case smin_a_mu035_1l.s150a25
                    txt_rminuti.Text = "REI 120 minuti"
                    murP_rminut = Resistenza.R120

                Case smin_a_mu035_1l.s180a40
                    txt_rminuti.Text = "REI 180 minuti"
                    murP_rminut = Resistenza.R180

                Case smin_a_mu035_1l.s230a55
                    txt_rminuti.Text = "REI 240 minuti"
                    murP_rminut = Resistenza.R240

            End Select
        ElseIf (murP_muutil = 0.35 And murP_nrlati = 2) Then
            ' This table starts at REI 60, so it has no 30-minute row.
            Select Case murP_sa_035_2l
                Case smin_a_mu035_2l.s120a10
                    txt_rminuti.Text = "REI 60 minuti"
                    murP_rminut = Resistenza.R060

                Case smin_a_mu035_2l.s140a10
                    txt_rminuti.Text = "REI 90 minuti"
                    murP_rminut = Resistenza.R090

                Case smin_a_mu035_2l.s160a25
                    txt_rminuti.Text = "REI 120 minuti"
                    murP_rminut = Resistenza.R120

                Case smin_a_mu035_2l.s200a45
                    txt_rminuti.Text = "REI 180 minuti"
                    murP_rminut = Resistenza.R180

                Case smin_a_mu035_2l.s250a55
                    txt_rminuti.Text = "REI 240 minuti"
                    murP_rminut = Resistenza.R240
            End Select
        ElseIf (murP_muutil = 0.7 And murP_nrlati = 1) Then
            ' The one-side 0.7 table covers the same six REI steps as the one-side 0.35 table with
            ' larger dimensions. For example, REI 30 needs 120mm/10mm here instead of 100mm/10mm.
            Select Case murP_sa_070_1l
                Case smin_a_mu070_1l.s120a10
                    txt_rminuti.Text = "REI 30 minuti"
                    murP_rminut = Resistenza.R030

                Case smin_a_mu070_1l.s130a10
                    txt_rminuti.Text = "REI 60 minuti"
                    murP_rminut = Resistenza.R060

                Case smin_a_mu070_1l.s140a25
                    txt_rminuti.Text = "REI 90 minuti"
                    murP_rminut = Resistenza.R090

                Case smin_a_mu070_1l.s160a35
                    txt_rminuti.Text = "REI 120 minuti"
                    murP_rminut = Resistenza.R120

                Case smin_a_mu070_1l.s210a50
                    txt_rminuti.Text = "REI 180 minuti"
                    murP_rminut = Resistenza.R180

                Case smin_a_mu070_1l.s270a60
                    txt_rminuti.Text = "REI 240 minuti"
                    murP_rminut = Resistenza.R240
            End Select
        ElseIf (murP_muutil = 0.7 And murP_nrlati = 2) Then
            Select Case murP_sa_070_2l
                Case smin_a_mu070_2l.s120a10
                    txt_rminuti.Text = "REI 30 minuti"
                    murP_rminut = Resistenza.R030

                Case smin_a_mu070_2l.s140a10
                    txt_rminuti.Text = "REI 60 minuti"
                    murP_rminut = Resistenza.R060

                Case smin_a_mu070_2l.s170a25
                    txt_rminuti.Text = "REI 90 minuti"
                    murP_rminut = Resistenza.R090

                Case smin_a_mu070_2l.s220a35
                    txt_rminuti.Text = "REI 120 minuti"
                    murP_rminut = Resistenza.R120

                Case smin_a_mu070_2l.s270a55
                    txt_rminuti.Text = "REI 180 minuti"
                    murP_rminut = Resistenza.R180

                Case smin_a_mu070_2l.s350a60
                    txt_rminuti.Text = "REI 240 minuti"
                    murP_rminut = Resistenza.R240
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The stored value is the list index, read elsewhere as a Resistenza member. A new REI makes
    ''' any shown thickness/axis result stale.
    ''' </summary>
    Private Sub cb_rminuti_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_rminuti.SelectedIndexChanged
        ' This handler is not guarded by b_eventoff, so it also runs when CaricaResistenza
        ' preselects an item. For example, picking 180 minuti, the fifth item, stores 4, which is
        ' read as R180.
        murP_rminut = cb_rminuti.SelectedIndex
        txt_smin_a.Text = ""
    End Sub

    ''' <summary>
    ''' This is the reverse lookup: the requested REI gives the row of the current table, and the
    ''' row is stored for the report.
    ''' </summary>
    Private Sub bt_calcola2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola2.Click
        ' Each case also stores the found row in the current table's murP_sa_* slot. Switching to
        ' mode 1 later then preselects that row in cb_smin_a, and the report prints it. A
        ' murP_rminut that matches no case shows nothing and changes no slot.
        If (murP_muutil = 0.35 And murP_nrlati = 1) Then
            Select Case murP_rminut
                Case Resistenza.R030
                    txt_smin_a.Text = "100mm/10mm"
                    murP_sa_035_1l = smin_a_mu035_1l.s100a10
                Case Resistenza.R060
                    txt_smin_a.Text = "110mm/10mm"
                    murP_sa_035_1l = smin_a_mu035_1l.s110a10
                Case Resistenza.R090
                    txt_smin_a.Text = "120mm/20mm"
                    murP_sa_035_1l = smin_a_mu035_1l.s120a20
                ' For example, with factor 0.35, one side and REI 120 requested, the lookup shows
                ' 150mm/25mm and stores s150a25.
                Case Resistenza.R120
                    txt_smin_a.Text = "150mm/25mm"
                    murP_sa_035_1l = smin_a_mu035_1l.s150a25
                Case Resistenza.R180
                    txt_smin_a.Text = "180mm/40mm"
                    murP_sa_035_1l = smin_a_mu035_1l.s180a40
                Case Resistenza.R240
                    txt_smin_a.Text = "230mm/55mm"
                    murP_sa_035_1l = smin_a_mu035_1l.s230a55
            End Select
        ElseIf (murP_muutil = 0.35 And murP_nrlati = 2) Then
            Select Case murP_rminut
                ' The 0.35 / two-sides table has no 30-minute row, so R030 gives the same
                ' 120mm/10mm row as R060.
                Case Resistenza.R030
                    txt_smin_a.Text = "120mm/10mm"
                    murP_sa_035_2l = smin_a_mu035_2l.s120a10
                Case Resistenza.R060
                    txt_smin_a.Text = "120mm/10mm"
                    murP_sa_035_2l = smin_a_mu035_2l.s120a10
                Case Resistenza.R090
                    txt_smin_a.Text = "140mm/10mm"
                    murP_sa_035_2l = smin_a_mu035_2l.s140a10
                Case Resistenza.R120
                    txt_smin_a.Text = "160mm/25mm"
                    murP_sa_035_2l = smin_a_mu035_2l.s160a25
                Case Resistenza.R180
                    txt_smin_a.Text = "200mm/45mm"
                    murP_sa_035_2l = smin_a_mu035_2l.s200a45
                Case Resistenza.R240
                    txt_smin_a.Text = "250mm/55mm"
                    murP_sa_035_2l = smin_a_mu035_2l.s250a55
            End Select
        ElseIf (murP_muutil = 0.7 And murP_nrlati = 1) Then
            Select Case murP_rminut
                Case Resistenza.R030
                    txt_smin_a.Text = "120mm/10mm"
                    murP_sa_070_1l = smin_a_mu070_1l.s120a10
                Case Resistenza.R060
                    txt_smin_a.Text = "130mm/10mm"
                    murP_sa_070_1l = smin_a_mu070_1l.s130a10
                Case Resistenza.R090
                    txt_smin_a.Text = "140mm/25mm"
                    murP_sa_070_1l = smin_a_mu070_1l.s140a25
                Case Resistenza.R120
                    txt_smin_a.Text = "160mm/35mm"
                    murP_sa_070_1l = smin_a_mu070_1l.s160a35
                Case Resistenza.R180
                    txt_smin_a.Text = "210mm/50mm"
                    murP_sa_070_1l = smin_a_mu070_1l.s210a50
                Case Resistenza.R240
                    txt_smin_a.Text = "270mm/60mm"
                    murP_sa_070_1l = smin_a_mu070_1l.s270a60
            End Select
        ElseIf (murP_muutil = 0.7 And murP_nrlati = 2) Then
            ' With factor 0.7 and two sides, every REI gets its own row, from 120mm/10mm for REI
            ' 30 up to 350mm/60mm for REI 240.
            Select Case murP_rminut
                Case Resistenza.R030
                    txt_smin_a.Text = "120mm/10mm"
                    murP_sa_070_2l = smin_a_mu070_2l.s120a10
                Case Resistenza.R060
                    txt_smin_a.Text = "140mm/10mm"
                    murP_sa_070_2l = smin_a_mu070_2l.s140a10
                Case Resistenza.R090
                    txt_smin_a.Text = "170mm/25mm"
                    murP_sa_070_2l = smin_a_mu070_2l.s170a25
                Case Resistenza.R120
                    txt_smin_a.Text = "220mm/35mm"
                    murP_sa_070_2l = smin_a_mu070_2l.s220a35
                Case Resistenza.R180
                    txt_smin_a.Text = "270mm/55mm"
                    murP_sa_070_2l = smin_a_mu070_2l.s270a55
                Case Resistenza.R240
                    txt_smin_a.Text = "350mm/60mm"
                    murP_sa_070_2l = smin_a_mu070_2l.s350a60
            End Select
        End If
    End Sub

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' murP_fatto is set only when a lookup result is on screen. Values edited here stay in
        ' murP_* even when it is not set.
        If txt_rminuti.Text <> "" Or txt_smin_a.Text <> "" Then
            murP_fatto = True
        End If
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Restores every murP_* value to its state when the form was loaded.
        backup_ripristina()
        ' murP_fatto is not in the backup, so Annulla leaves it as it was.
        Me.Close()
    End Sub

    ' Crea_Relazione --------------------------------------------------------------
    Private Sub Relazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relazione.Click
        ' A report is produced only after one of the two lookups has shown a result. CreaRelazione
        ' is handed over as a delegate.
        If (txt_rminuti.Text <> "" Or txt_smin_a.Text <> "") Then
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazione, True, True, String.Empty)

        Else
            ' This is reached when both result boxes are empty, for example right after editing a
            ' load, changing sides or recomputing the factor, since all of these clear them.
            MessageBox.Show("Occorre eseguire il calcolo!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    ''' <summary>
    ''' The report is built from the murP_* values, not from the text boxes, so it reflects the last
    ''' stored selection and REI.
    ''' </summary>
    Public Function CreaRelazione() As RelRelazione
        Dim lingua As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim esomecaso As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        ' Creo la relazione
        Dim rel As New RelRelazione

        ' Titolo della relazione
        Dim titolo As RelETitolo = _
            New RelETitolo("Metodo tabellare per il calcolo della resistenza al fuoco secondo l'EN 1992-1-2: 2004", _
                           1, rel)

        ' No element is added to rel explicitly. Each receives rel in its constructor, and par is
        ' reassigned to begin the next paragraph, so text always goes to the most recently created
        ' one.
        Dim par As RelEParagrafo
        par = New RelEParagrafo(rel)
        ' Paragraphs with empty text act as blank lines between blocks.
        par.Inserisci("")

        par = New RelEParagrafo(rel)
        ' An empty description can only come from the starting value, because
        ' txt_descri_TextChanged never stores an empty string.
        par.Inserisci("Descrizione caso: " & murP_descri)

        par = New RelEParagrafo(rel)
        par.Inserisci("")

        par = New RelEParagrafo(rel)
        par.Inserisci("Il calcolo in esame riguarda un muro portante in cui l'incendio è applicato su ")
        ' A side count other than 1 or 2 leaves this sentence ending after "su ".
        If murP_nrlati = 1 Then
            par.Inserisci("un lato solo.")
        ElseIf murP_nrlati = 2 Then
            par.Inserisci("due lati.")
        End If

        par = New RelEParagrafo(rel)
        ' The loads are concatenated with default Double formatting, so 35000 prints as 35000 with
        ' no group separator. The unit daN appears only in this text.
        par.Inserisci("Il carico assiale in situazione di incendio è pari a " & murP_nfuoco & " daN, ")
        par.Inserisci("la resistenza assiale a temperatura normale è pari a " & murP_nresis & " daN. ")
        par.Inserisci("Il fattore di riduzione in caso di incendio è dato dal rapporto tra i precedenti ")
        ' The ratio is concatenated unrounded with the current culture, unlike the N3 format in
        ' the dialog. For example, 1/3 prints all its digits.
        par.Inserisci("due valori ed è pari a " & murP_nfuoco / murP_nresis & ". ")
        par.Inserisci("Nei calcoli viene utilizzato un fattore ")

        'Componi una formula Math
        Dim test As RelTesto = New RelTesto("m")
        ' Every RelTesto in this file has StileCrea called before its Stile properties are set.
        ' Keep that order.
        test.StileCrea()
        ' The two runs form the symbol for mu with subscript fi: this one is set in the Greek
        ' character type, and the next one as a subscript.
        test.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(test)

        test = New RelTesto("fi")
        test.StileCrea()
        test.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
        par.Inserisci(test)

        ' murP_muutil prints as 0.35 or 0.7 in the current culture's notation, unlike the N2 text
        ' 0.70 shown in the dialog.
        par.Inserisci(" pari a " & murP_muutil & ". ")

        par = New RelEParagrafo(rel)
        par.Inserisci("")

        ' murP_calcol 1 lists the chosen row and then the REI found. murP_calcol 2 lists the
        ' requested REI and then the row found. Any other value writes neither block.
        If (murP_calcol = 1) Then
            par = New RelEParagrafo(rel)
            par.Inserisci("In base ai valori dello spessore del muro e della distanza assiale ")
            par.Inserisci("delle barre principali sono stati calcolati i minuti di resistenza REI.")

            ' The same table and slot selection as the dialog lookups is used, so a murP_muutil
            ' other than 0.35 or 0.7 writes no dimensions.
            If (murP_muutil = 0.35 And murP_nrlati = 1) Then
                Select Case murP_sa_035_1l
                    Case smin_a_mu035_1l.s100a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 100 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 10 mm")
                    Case smin_a_mu035_1l.s110a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 110 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 10 mm")
                    Case smin_a_mu035_1l.s120a20
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 120 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 20 mm")
                    Case smin_a_mu035_1l.s150a25
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 150 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 25 mm")
                    Case smin_a_mu035_1l.s180a40
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 180 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 40 mm")
                    Case smin_a_mu035_1l.s230a55
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 230 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 55 mm")
                End Select
            ElseIf (murP_muutil = 0.35 And murP_nrlati = 2) Then
                Select Case murP_sa_035_2l
                    Case smin_a_mu035_2l.s120a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 120 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 10 mm")
                    Case smin_a_mu035_2l.s140a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 140 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 10 mm")
                    Case smin_a_mu035_2l.s160a25
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 160 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 25 mm")
                    Case smin_a_mu035_2l.s200a45
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 200 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 45 mm")
                    Case smin_a_mu035_2l.s250a55
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 250 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 55 mm")
                End Select
            ElseIf (murP_muutil = 0.7 And murP_nrlati = 1) Then
                Select Case murP_sa_070_1l
                    Case smin_a_mu070_1l.s120a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 120 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 10 mm")
                    Case smin_a_mu070_1l.s130a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 130 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 10 mm")
                    Case smin_a_mu070_1l.s140a25
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 140 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 25 mm")
                    Case smin_a_mu070_1l.s160a35
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 160 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 35 mm")
                    Case smin_a_mu070_1l.s210a50
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 210 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 50 mm")
                    Case smin_a_mu070_1l.s270a60
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 270 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 60 mm")
                End Select
            ElseIf (murP_muutil = 0.7 And murP_nrlati = 2) Then
                Select Case murP_sa_070_2l
                    Case smin_a_mu070_2l.s120a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 120 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 10 mm")
                    Case smin_a_mu070_2l.s140a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 140 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 10 mm")
                    Case smin_a_mu070_2l.s170a25
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 170 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 25 mm")
                    Case smin_a_mu070_2l.s220a35
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 220 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 35 mm")
                    Case smin_a_mu070_2l.s270a55
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 270 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 55 mm")
                    Case smin_a_mu070_2l.s350a60
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = 350 mm")
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = 60 mm")
                End Select
            End If

            par = New RelEParagrafo(rel)
            par.Inserisci("")

            par = New RelEParagrafo(rel)
            ' The bold REI below completes this sentence. A murP_rminut outside the six cases
            ' leaves it ending after "di ".
            par.Inserisci("La resistenza ricavata è di ")
            ' murP_rminut comes from bt_calcola1 in this mode.
            Select Case murP_rminut
                Case Resistenza.R030
                    test = New RelTesto("30 minuti")
                    test.StileCrea()
                    test.Stile.Grassetto = True
                    par.Inserisci(test)
                    par.Inserisci(".")
                Case Resistenza.R060
                    test = New RelTesto("60 minuti")
                    test.StileCrea()
                    test.Stile.Grassetto = True
                    par.Inserisci(test)
                    par.Inserisci(".")
                Case Resistenza.R090
                    test = New RelTesto("90 minuti")
                    test.StileCrea()
                    test.Stile.Grassetto = True
                    par.Inserisci(test)
                    par.Inserisci(".")
                Case Resistenza.R120
                    test = New RelTesto("120 minuti")
                    test.StileCrea()
                    test.Stile.Grassetto = True
                    par.Inserisci(test)
                    par.Inserisci(".")
                Case Resistenza.R180
                    test = New RelTesto("180 minuti")
                    test.StileCrea()
                    test.Stile.Grassetto = True
                    par.Inserisci(test)
                    par.Inserisci(".")
                Case Resistenza.R240
                    test = New RelTesto("240 minuti")
                    test.StileCrea()
                    test.Stile.Grassetto = True
                    par.Inserisci(test)
                    par.Inserisci(".")
            End Select
        ElseIf (murP_calcol = 2) Then
            ' In mode 2 the requested REI is plain text and the found dimensions are bold, the
            ' reverse of mode 1. In both modes the bold value is the computed one.
            par = New RelEParagrafo(rel)
            par.Inserisci("In base ai minuti di resistenza REI sono stati calcolati lo spessore del muro")
            par.Inserisci(" e la distanza assiale delle barre principali.")

            par = New RelEParagrafo(rel)
            par.Inserisci("La resistenza richiesta è di ")
            ' The requested REI is the cb_rminuti selection that cb_rminuti_SelectedIndexChanged
            ' stored.
            Select Case murP_rminut
                Case Resistenza.R030
                    par.Inserisci("30 minuti.")
                Case Resistenza.R060
                    par.Inserisci("60 minuti.")
                Case Resistenza.R090
                    par.Inserisci("90 minuti.")
                Case Resistenza.R120
                    par.Inserisci("120 minuti.")
                Case Resistenza.R180
                    par.Inserisci("180 minuti.")
                Case Resistenza.R240
                    par.Inserisci("240 minuti.")
            End Select

            par = New RelEParagrafo(rel)
            par.Inserisci("")

            par = New RelEParagrafo(rel)
            par.Inserisci("I valori ottenuti sono:")
            ' The table is selected the same way as in bt_calcola2_Click, which stored the row
            ' printed here.
            If (murP_muutil = 0.35 And murP_nrlati = 1) Then
                Select Case murP_sa_035_1l
                    Case smin_a_mu035_1l.s100a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("100 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("10 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu035_1l.s110a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("110 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("10 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu035_1l.s120a20
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("120 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("20 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu035_1l.s150a25
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("150 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("25 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu035_1l.s180a40
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("180 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("40 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu035_1l.s230a55
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("230 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("55 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                End Select
            ElseIf (murP_muutil = 0.35 And murP_nrlati = 2) Then
                Select Case murP_sa_035_2l
                    Case smin_a_mu035_2l.s120a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("120 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("10 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu035_2l.s140a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("140 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("10 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu035_2l.s160a25
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("160 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("25 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu035_2l.s200a45
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("200 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("45 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu035_2l.s250a55
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("250 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("55 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                End Select
            ElseIf (murP_muutil = 0.7 And murP_nrlati = 1) Then
                Select Case murP_sa_070_1l
                    Case smin_a_mu070_1l.s120a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("120 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("10 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_1l.s130a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("130 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("10 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_1l.s140a25
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("140 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("25 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_1l.s160a35
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("160 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("35 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_1l.s210a50
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("210 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("50 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_1l.s270a60
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("270 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("60 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                End Select
            ElseIf (murP_muutil = 0.7 And murP_nrlati = 2) Then
                Select Case murP_sa_070_2l
                    Case smin_a_mu070_2l.s120a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("120 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("10 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_2l.s140a10
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("140 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("10 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_2l.s170a25
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("170 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("25 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_2l.s220a35
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("220 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("35 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_2l.s270a55
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("270 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("55 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                    Case smin_a_mu070_2l.s350a60
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Spessore = ")
                        test = New RelTesto("350 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                        par = New RelEParagrafo(rel)
                        par.Inserisci("Copriferro = ")
                        test = New RelTesto("60 mm")
                        test.StileCrea()
                        test.Stile.Grassetto = True
                        par.Inserisci(test)
                End Select
            End If
        End If

        ' The source line is printed in every mode, even when neither mode block was written.
        par = New RelEParagrafo(rel)
        par.Inserisci("")
        par = New RelEParagrafo(rel)
        par.Inserisci("Tali valori sono stati ricavati dalla tabella 5.4 (Cap. 5.4.2) dell'EN 1992-1-2:2004.")

        'Setting dello stile di paragrafo
        Dim stilePar As New RelStilePar
        ' The style is registered in rel.Stili under this Nome, and ParApplicaStile then refers to
        ' it by the same name, after every paragraph of the report has been created.
        stilePar.Nome = "MideVan Paragrafo"
        stilePar.Allineamento = RelStilePar.RelAllTesto.Giustificato
        stilePar.StileTesto.CarTipo = RelStileTes.RelCarTipo.PreDef
        stilePar.StileTesto.CarNome = "Arial"
        stilePar.StileTesto.CarAltezza = 10
        rel.Stili.StiParInserisci(stilePar)
        rel.ParApplicaStile(stilePar.Nome)

        Return rel
    End Function

    ' Fine crea relazione ---------------------------------------------------------

End Class

' Drives the table-based check on this form, where state lives in the pilA_* fields and the
' controls are rebuilt from those fields by AggiornaControlli_1, Carica_bmin_a and
' CaricaClsAcciaio. Two positive inputs form a ratio that CalcolaMuPilA maps to 0.2, 0.5 or 0.7,
' while one-side mode always uses 0.7 with its own table. The factor and the side count choose the
' section list that Carica_bmin_a loads, and the chosen index is remembered separately for each
' list. CalcolaResistenzaTabella turns the chosen section into a time in minutes, and
' CalcolaDimensioni goes the other way, from a chosen time to the sections that reach it. The flag
' b_eventoff mutes the text and section handlers while code writes controls, and backup_crea and
' backup_ripristina snapshot and restore the fields.
Imports MideVan.NorNTC14gen08

Partial Public Class PilastriA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every pilA_* field into its bk_ twin so backup_ripristina can undo edits later; a
    ''' field added to the form must be added here and in backup_ripristina, or it will not be
    ''' restored.
    ''' </summary>
    Private Sub backup_crea()
        bk_pilA_nfuoco = pilA_nfuoco
        bk_pilA_nresis = pilA_nresis
        bk_pilA_nrlati = pilA_nrlati
        bk_pilA_calcol = pilA_calcol
        bk_pilA_bminim = pilA_bminim
        bk_pilA_coprif = pilA_coprif
        bk_pilA_rminut = pilA_rminut

        bk_pilA_cls_ec = pilA_cls_ec
        bk_pilA_cls_ac = pilA_cls_ac

        bk_pilA_acc_ec = pilA_acc_ec
        bk_pilA_acc_as = pilA_acc_as

        bk_pilA_lunghe = pilA_lunghe
        bk_pilA_larghe = pilA_larghe

        bk_pilA_descri = pilA_descri

        bk_pilA_ba_02 = pilA_ba_02
        bk_pilA_ba_05 = pilA_ba_05
        bk_pilA_ba_07 = pilA_ba_07
        bk_pilA_ba_1l = pilA_ba_1l

    End Sub
    ''' <summary>
    ''' Reverses backup_crea field by field; it only sets fields, so the controls still show the old
    ''' values until AggiornaControlli_1 and the Carica_* methods are called again.
    ''' </summary>
    Private Sub backup_ripristina()
        pilA_nfuoco = bk_pilA_nfuoco
        pilA_nresis = bk_pilA_nresis
        pilA_nrlati = bk_pilA_nrlati
        pilA_calcol = bk_pilA_calcol
        pilA_bminim = bk_pilA_bminim
        pilA_coprif = bk_pilA_coprif
        pilA_rminut = bk_pilA_rminut

        pilA_cls_ec = bk_pilA_cls_ec
        pilA_cls_ac = bk_pilA_cls_ac

        pilA_acc_ec = bk_pilA_acc_ec
        pilA_acc_as = bk_pilA_acc_as

        pilA_lunghe = bk_pilA_lunghe
        pilA_larghe = bk_pilA_larghe

        pilA_descri = bk_pilA_descri

        pilA_ba_02 = bk_pilA_ba_02
        pilA_ba_05 = bk_pilA_ba_05
        pilA_ba_07 = bk_pilA_ba_07
        pilA_ba_1l = bk_pilA_ba_1l

    End Sub


#Region "Iniziale"
    ''' <summary>
    ''' Rewrites the controls from the fields; b_eventoff is raised first so the TextChanged
    ''' handlers do not parse these values back and clear the computed results.
    ''' </summary>
    Public Sub AggiornaControlli_1()
        b_eventoff = True

        txt_nfuoco.Text = pilA_nfuoco.ToString
        ' Setting the text from the field also drops any error icon left by a rejected entry,
        ' because the box now holds the last accepted value.
        Err_Prov.SetError(txt_nfuoco, "")

        txt_nresist.Text = pilA_nresis.ToString
        Err_Prov.SetError(txt_nresist, "")

        ' pilA_nrlati is 1 for one side and 2 for more sides; one-side mode disables the ratio
        ' inputs because its factor is fixed at 0.7.
        If pilA_nrlati = 1 Then
            rb_piulati.Checked = False
            rb_solounlato.Checked = True

            txt_nfuoco.Enabled = False
            lb_nfuoco.Enabled = False
            txt_nresist.Enabled = False
            lb_nresist.Enabled = False
            lb_muficalcolato.Enabled = False
            Calcola_fattore.Enabled = False

            txt_mufiutilizzato.Text = "0.7"
            txt_muficalcolato.Text = ""

        ElseIf pilA_nrlati = 2 Then
            rb_piulati.Checked = True
            rb_solounlato.Checked = False

            txt_nfuoco.Enabled = True
            lb_nfuoco.Enabled = True
            txt_nresist.Enabled = True
            lb_nresist.Enabled = True
            lb_muficalcolato.Enabled = True
            Calcola_fattore.Enabled = True


        End If


        ' pilA_calcol is 1 for finding the resistance of a section and 2 for finding sections for
        ' a resistance; only the matching group box is enabled.
        If pilA_calcol = 1 Then
            ' The CheckedChanged handlers do not test b_eventoff, so a change of Checked here can
            ' run them as well, for example reloading cb_bmin_a.
            rb_calcola_resist.Checked = True
            rb_calcola_dimensioni.Checked = False
            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False

        ElseIf pilA_calcol = 2 Then
            rb_calcola_dimensioni.Checked = True
            rb_calcola_resist.Checked = False
            gb_calcola_dimensioni.Enabled = True
            gb_calcola_resist.Enabled = False

        End If


        ' Item positions 0 to 5 are the indices stored in pilA_rminut and compared with Resistenza
        ' members elsewhere, so this order must match the order of those members.
        cb_rminuti_1.Items.Clear()
        cb_rminuti_1.BeginUpdate()
        cb_rminuti_1.Items.Add("30 min")
        cb_rminuti_1.Items.Add("60 min")
        cb_rminuti_1.Items.Add("90 min")
        cb_rminuti_1.Items.Add("120 min")
        cb_rminuti_1.Items.Add("180 min")
        cb_rminuti_1.Items.Add("240 min")
        ' pilA_rminut must lie between -1 and 5; a larger value makes SelectedIndex throw.
        ' cb_rminuti_1_SelectedIndexChanged ignores b_eventoff, so this line also clears
        ' cb_bmin_a_ricav.
        cb_rminuti_1.SelectedIndex = pilA_rminut
        cb_rminuti_1.EndUpdate()

        TextBox1.Text = pilA_descri
        Err_Prov.SetError(TextBox1, "")


        b_eventoff = False
    End Sub

#Region "radio button questi colcoli"
    ''' <summary>
    ''' Entering one-side mode fixes the factor at 0.7, loads the one-side section list and clears
    ''' the results from the previous mode.
    ''' </summary>
    Private Sub rb_solounlato_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_solounlato.CheckedChanged
        If rb_solounlato.Checked = True Then
            pilA_nrlati = 1
            txt_nfuoco.Enabled = False
            lb_nfuoco.Enabled = False
            txt_nresist.Enabled = False
            lb_nresist.Enabled = False
            lb_muficalcolato.Enabled = False
            Calcola_fattore.Enabled = False

            ' Because pilA_nrlati is already 1, Carica_bmin_a picks the one-side branch and
            ' selects pilA_ba_1l.
            Carica_bmin_a(0.7)

            txt_rminuti_1.Text = ""
            txt_mufiutilizzato.Text = "0.7"
            txt_muficalcolato.Text = ""
            cb_bmin_a_ricav.Items.Clear()

            ' Both calculation modes become available at once, since no ratio has to be computed
            ' first in this mode.
            rb_calcola_resist.Enabled = True
            rb_calcola_dimensioni.Enabled = True

            If pilA_calcol = 1 Then
                gb_calcola_resist.Enabled = True
                gb_calcola_dimensioni.Enabled = False
            Else
                gb_calcola_resist.Enabled = False
                gb_calcola_dimensioni.Enabled = True
            End If

        End If
    End Sub
    ''' <summary>
    ''' Entering more-sides mode clears the factor and the results but does not reload cb_bmin_a;
    ''' the user has to press Calcola_fattore, which loads the list for the computed factor and
    ''' enables the mode radios.
    ''' </summary>
    Private Sub rb_piulati_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_piulati.CheckedChanged
        If rb_piulati.Checked = True Then
            pilA_nrlati = 2
            txt_nfuoco.Enabled = True
            lb_nfuoco.Enabled = True
            txt_nresist.Enabled = True
            lb_nresist.Enabled = True
            lb_muficalcolato.Enabled = True
            Calcola_fattore.Enabled = True

            txt_rminuti_1.Text = ""
            txt_mufiutilizzato.Text = ""
            cb_bmin_a_ricav.Items.Clear()

        End If
    End Sub
#End Region


#End Region

#Region "Fattore di riduzione"
    ''' <summary>
    ''' Accepts only positive numbers; Double.Parse follows the current culture's decimal separator.
    ''' On a rejected entry the field keeps its previous value and an error icon is shown.
    ''' </summary>
    Private Sub txt_nfuoco_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nfuoco.TextChanged
        If b_eventoff Then
            Exit Sub
        End If

        Err_Prov.SetError(txt_nfuoco, "")

        Dim str_in As Double

        Try
            str_in = Double.Parse(txt_nfuoco.Text)
        Catch ex As Exception
            Err_Prov.SetError(txt_nfuoco, "Testo non adatto perchè:" + ex.Message)
            Exit Sub
        End Try

        If str_in <= 0 Then
            Err_Prov.SetError(txt_nfuoco, "Valore non corretto")
            Exit Sub
        End If
        pilA_nfuoco = str_in

        ' Everything derived from the ratio is cleared, so a stale factor or result never stays
        ' visible next to new inputs.
        txt_muficalcolato.Text = ""
        txt_mufiutilizzato.Text = ""

        txt_rminuti_1.Text = ""
        cb_bmin_a_ricav.Items.Clear()

    End Sub
    ''' <summary>
    ''' On leaving the box the text is rebuilt from the field, so rejected text reverts to the last
    ''' accepted value.
    ''' </summary>
    Private Sub txt_nfuoco_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nfuoco.Leave
        AggiornaControlli_1()
    End Sub
    ''' <summary>
    ''' Same rules as txt_nfuoco_TextChanged_1: positive values only, the old value is kept on
    ''' error, and the derived results are cleared.
    ''' </summary>
    Private Sub txt_nresist_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nresist.TextChanged
        If b_eventoff Then
            Exit Sub
        End If

        Err_Prov.SetError(txt_nresist, "")

        Dim str_in As Double

        Try
            str_in = Double.Parse(txt_nresist.Text)
        Catch ex As Exception
            Err_Prov.SetError(txt_nresist, "Testo non adatto perchè:" + ex.Message)
            Exit Sub
        End Try

        If str_in <= 0 Then
            Err_Prov.SetError(txt_nresist, "Valore non corretto")
            Exit Sub
        End If
        pilA_nresis = str_in

        txt_muficalcolato.Text = ""
        txt_mufiutilizzato.Text = ""

        txt_rminuti_1.Text = ""
        cb_bmin_a_ricav.Items.Clear()

    End Sub
    Private Sub txt_nresist_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nresist.Leave
        AggiornaControlli_1()
    End Sub
    ''' <summary>
    ''' Shows the raw ratio with three decimals and the chosen factor with one decimal. For example
    ''' 3 and 10 give 0.300, which becomes 0.5; the N formats use the current culture.
    ''' </summary>
    Private Sub Calcola_fattore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calcola_fattore.Click

        Dim fattore As Double = pilA_nfuoco / pilA_nresis
        txt_muficalcolato.Text = String.Format("{0:N3}", fattore)

        Dim mu As Double = CalcolaMuPilA()
        txt_mufiutilizzato.Text = String.Format("{0:N1}", mu)


        ' mu comes straight from CalcolaMuPilA here without forcing 0.7, which fits because this
        ' button is disabled in one-side mode.
        Carica_bmin_a(mu)

        rb_calcola_resist.Enabled = True
        rb_calcola_dimensioni.Enabled = True

        If pilA_calcol = 1 Then
            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False
        ElseIf pilA_calcol = 2 Then
            gb_calcola_dimensioni.Enabled = True
            gb_calcola_resist.Enabled = False
        End If

        txt_rminuti_1.Text = ""
        cb_bmin_a_ricav.Items.Clear()


    End Sub
    ''' <summary>
    ''' Rounds the ratio up to the nearest step: 0.2 or less gives 0.2, up to 0.5 gives 0.5, and
    ''' anything above gives 0.7. For example 0.3 gives 0.5 and 0.51 gives 0.7.
    ''' </summary>
    Public Function CalcolaMuPilA() As Double
        ' With a zero divisor the Double division gives Infinity or NaN instead of throwing, and
        ' both fall through to 0.7.
        Dim rapp As Double = pilA_nfuoco / pilA_nresis
        If rapp <= 0.2 Then
            Return 0.2
        ElseIf rapp <= 0.5 Then
            Return 0.5
        End If

        ' The literals returned here are the exact values that Carica_bmin_a and the lookups
        ' compare with =, so changing them to computed values could break those equality tests.
        Return 0.7

    End Function
#End Region

#Region "radio button bottoni di calcolo"
    ''' <summary>
    ''' Reloads the section list for the current factor; one-side mode forces 0.7 so that
    ''' Carica_bmin_a picks the one-side table.
    ''' </summary>
    Private Sub rb_calcola_resist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_resist.CheckedChanged
        If rb_calcola_resist.Checked Then
            pilA_calcol = 1
            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False

            Dim mu As Double = CalcolaMuPilA()
            If pilA_nrlati = 1 Then mu = 0.7

            Carica_bmin_a(mu)

        End If

    End Sub
    ''' <summary>
    ''' Only switches the enabled group; the sections for the target time are not listed until
    ''' CalcolaDimensioni runs.
    ''' </summary>
    Private Sub rb_calcola_dimensioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_dimensioni.CheckedChanged
        If rb_calcola_dimensioni.Checked Then
            pilA_calcol = 2
            gb_calcola_resist.Enabled = False
            gb_calcola_dimensioni.Enabled = True
        End If
    End Sub
#End Region

#Region "carica bmin dx a seconda delle tabelle"
    ''' <summary>
    ''' Fills cb_bmin_a with the table chosen by mu and the side count, then restores that table's
    ''' remembered index. Any mu other than the three step values, or 0.7 with a side count other
    ''' than 1 or 2, leaves the list empty.
    ''' </summary>
    Sub Carica_bmin_a(ByVal mu As Double)

        cb_bmin_a.Items.Clear()

        If mu = 0.2 Then
            cb_bmin_a.BeginUpdate()
            cb_bmin_a.Items.Add("200/25")
            cb_bmin_a.Items.Add("200/31")
            cb_bmin_a.Items.Add("300/25")
            cb_bmin_a.Items.Add("250/40")
            cb_bmin_a.Items.Add("350/35")
            cb_bmin_a.Items.Add("350/45")
            cb_bmin_a.Items.Add("350/61")
            ' Each stored index must fit its own list: 0 to 6 here, 0 to 8 for the 0.5 and
            ' two-side 0.7 lists, and 0 to 3 for the one-side list. A larger index makes
            ' SelectedIndex throw.
            cb_bmin_a.SelectedIndex = pilA_ba_02
            cb_bmin_a.EndUpdate()
        ElseIf mu = 0.5 Then

            cb_bmin_a.BeginUpdate()
            cb_bmin_a.Items.Add("200/25")
            cb_bmin_a.Items.Add("200/36")
            cb_bmin_a.Items.Add("300/31")
            cb_bmin_a.Items.Add("300/45")
            cb_bmin_a.Items.Add("400/38")
            cb_bmin_a.Items.Add("350/45")
            cb_bmin_a.Items.Add("450/40")
            cb_bmin_a.Items.Add("350/63")
            cb_bmin_a.Items.Add("450/75")
            cb_bmin_a.SelectedIndex = pilA_ba_05
            cb_bmin_a.EndUpdate()
        ElseIf mu = 0.7 And pilA_nrlati = 2 Then

            cb_bmin_a.BeginUpdate()
            cb_bmin_a.Items.Add("200/32")
            cb_bmin_a.Items.Add("300/27")
            cb_bmin_a.Items.Add("250/46")
            cb_bmin_a.Items.Add("350/40")
            cb_bmin_a.Items.Add("350/53")
            cb_bmin_a.Items.Add("450/40")
            cb_bmin_a.Items.Add("350/57")
            cb_bmin_a.Items.Add("450/51")
            cb_bmin_a.Items.Add("450/70")
            cb_bmin_a.SelectedIndex = pilA_ba_07
            cb_bmin_a.EndUpdate()

        ElseIf mu = 0.7 And pilA_nrlati = 1 Then

            cb_bmin_a.BeginUpdate()
            cb_bmin_a.Items.Add("155/25")
            cb_bmin_a.Items.Add("175/35")
            cb_bmin_a.Items.Add("230/55")
            cb_bmin_a.Items.Add("295/70")
            cb_bmin_a.SelectedIndex = pilA_ba_1l
            cb_bmin_a.EndUpdate()

        End If

    End Sub
    ''' <summary>
    ''' Saves the selection in the field that belongs to the visible table, so each table keeps its
    ''' own choice when the factor or mode changes.
    ''' </summary>
    Private Sub cb_bmin_a_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_bmin_a.SelectedIndexChanged

        If b_eventoff Then
            Exit Sub
        End If

        ' The table is worked out the same way Carica_bmin_a chose it, so the index is saved into
        ' the field of the list actually shown.
        Dim mu As Double = CalcolaMuPilA()
        If pilA_nrlati = 1 Then mu = 0.7

        If mu = 0.2 Then
            pilA_ba_02 = cb_bmin_a.SelectedIndex
        ElseIf mu = 0.5 Then
            pilA_ba_05 = cb_bmin_a.SelectedIndex
        ElseIf mu = 0.7 And pilA_nrlati = 2 Then
            pilA_ba_07 = cb_bmin_a.SelectedIndex
        ElseIf mu = 0.7 And pilA_nrlati = 1 Then
            pilA_ba_1l = cb_bmin_a.SelectedIndex
        End If

        ' The shown resistance belongs to the previous section and is cleared until
        ' CalcolaResistenzaTabella runs again.
        txt_rminuti_1.Text = ""

    End Sub
#End Region

#Region "Calcola"
    Private Sub bt_calcola1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola1.Click
        CalcolaResistenzaTabella()
    End Sub
    ''' <summary>
    ''' Turns the remembered section index of the active table into a Resistenza value, stores it in
    ''' pilA_rminut and shows it as text. For example, with factor 0.5 and pilA_ba_05 equal to
    ''' bmin_a_mu05.b300a45, the result is R090, shown as "90 min".
    ''' </summary>
    Public Sub CalcolaResistenzaTabella()
        Dim mu As Double = CalcolaMuPilA()


        ' The stored indices come from combo positions, so the members of bmin_a_mu02,
        ' bmin_a_mu05, bmin_a_mu07_pl and bmin_a_mu07_1l must follow the order of the items added
        ' in Carica_bmin_a.
        If pilA_nrlati = 2 Then

            ' Unlike the other callers, this method does not force 0.7 for one side, because the
            ' one-side case has its own branch that ignores mu.
            If mu = 0.2 Or mu = 0.5 Or mu = 0.7 Then
                If mu = 0.2 Then
                    Select Case pilA_ba_02
                        Case bmin_a_mu02.b200a25 : pilA_rminut = Resistenza.R060
                        Case bmin_a_mu02.b200a31 : pilA_rminut = Resistenza.R090
                        Case bmin_a_mu02.b300a25 : pilA_rminut = Resistenza.R090
                        Case bmin_a_mu02.b250a40 : pilA_rminut = Resistenza.R120
                        Case bmin_a_mu02.b350a35 : pilA_rminut = Resistenza.R120
                        Case bmin_a_mu02.b350a45 : pilA_rminut = Resistenza.R180
                        Case bmin_a_mu02.b350a61 : pilA_rminut = Resistenza.R240
                    End Select
                End If

                If mu = 0.5 Then
                    Select Case pilA_ba_05
                        Case bmin_a_mu05.b200a25 : pilA_rminut = Resistenza.R030
                        Case bmin_a_mu05.b200a36 : pilA_rminut = Resistenza.R060
                        Case bmin_a_mu05.b300a31 : pilA_rminut = Resistenza.R060
                        Case bmin_a_mu05.b300a45 : pilA_rminut = Resistenza.R090
                        Case bmin_a_mu05.b400a38 : pilA_rminut = Resistenza.R090
                        Case bmin_a_mu05.b350a45 : pilA_rminut = Resistenza.R120
                        Case bmin_a_mu05.b450a40 : pilA_rminut = Resistenza.R120
                        Case bmin_a_mu05.b350a63 : pilA_rminut = Resistenza.R180
                        Case bmin_a_mu05.b450a75 : pilA_rminut = Resistenza.R240
                    End Select
                End If

                ' No section in the two-side 0.7 table reaches R240.
                If mu = 0.7 Then
                    Select Case pilA_ba_07
                        Case bmin_a_mu07_pl.b200a32 : pilA_rminut = Resistenza.R030
                        Case bmin_a_mu07_pl.b300a27 : pilA_rminut = Resistenza.R030
                        Case bmin_a_mu07_pl.b250a46 : pilA_rminut = Resistenza.R060
                        Case bmin_a_mu07_pl.b350a40 : pilA_rminut = Resistenza.R060
                        Case bmin_a_mu07_pl.b350a53 : pilA_rminut = Resistenza.R090
                        Case bmin_a_mu07_pl.b450a40 : pilA_rminut = Resistenza.R090
                        Case bmin_a_mu07_pl.b350a57 : pilA_rminut = Resistenza.R120
                        Case bmin_a_mu07_pl.b450a51 : pilA_rminut = Resistenza.R120
                        Case bmin_a_mu07_pl.b450a70 : pilA_rminut = Resistenza.R180
                    End Select
                End If
            End If

        ElseIf pilA_nrlati = 1 Then
            Select Case pilA_ba_1l
                Case bmin_a_mu07_1l.b155a25 : pilA_rminut = Resistenza.R090
                Case bmin_a_mu07_1l.b175a35 : pilA_rminut = Resistenza.R120
                Case bmin_a_mu07_1l.b230a55 : pilA_rminut = Resistenza.R180
                Case bmin_a_mu07_1l.b295a70 : pilA_rminut = Resistenza.R240
            End Select
        End If

        ' The display order R030 to R240 mirrors the items in cb_rminuti_1, which keeps the text
        ' and the combo index in step.
        Select Case pilA_rminut
            Case Resistenza.R030 : txt_rminuti_1.Text = "30 min"
            Case Resistenza.R060 : txt_rminuti_1.Text = "60 min"
            Case Resistenza.R090 : txt_rminuti_1.Text = "90 min"
            Case Resistenza.R120 : txt_rminuti_1.Text = "120 min"
            Case Resistenza.R180 : txt_rminuti_1.Text = "180 min"
            Case Resistenza.R240 : txt_rminuti_1.Text = "240 min"
        End Select

    End Sub

    ''' <summary>
    ''' Stores the combo position directly as pilA_rminut (0 is 30 min, 5 is 240 min) and clears the
    ''' sections derived from the old value. This handler ignores b_eventoff, so it also runs when
    ''' AggiornaControlli_1 sets the index.
    ''' </summary>
    Private Sub cb_rminuti_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_rminuti_1.SelectedIndexChanged

        pilA_rminut = cb_rminuti_1.SelectedIndex
        cb_bmin_a_ricav.Items.Clear()

    End Sub
    Private Sub bt_calcola2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola2.Click
        CalcolaDimensioni()
    End Sub
    ''' <summary>
    ''' Reverse lookup: for the target time in pilA_rminut it lists the tabulated sections of the
    ''' active table that reach at least that time and selects the first one. For example, factor
    ''' 0.2 with R030 lists 200/25, whose own class is R060.
    ''' </summary>
    Sub CalcolaDimensioni()
        Dim mu As Double = CalcolaMuPilA()
        ' One-side mode forces 0.7 so that its own branch is the one reached.
        If pilA_nrlati = 1 Then mu = 0.7
        ' The list is emptied first, so a time with no matching case leaves it empty instead of
        ' keeping sections from an earlier run.
        cb_bmin_a_ricav.Items.Clear()


        If mu = 0.2 Then
            Select Case pilA_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/31")
                    cb_bmin_a_ricav.Items.Add("300/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("250/40")
                    cb_bmin_a_ricav.Items.Add("350/35")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("350/45")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("350/61")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

            End Select

        ElseIf mu = 0.5 Then
            Select Case pilA_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/36")
                    cb_bmin_a_ricav.Items.Add("300/31")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("300/45")
                    cb_bmin_a_ricav.Items.Add("400/38")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("350/45")
                    cb_bmin_a_ricav.Items.Add("450/40")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("350/63")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("450/75")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

            End Select

        ElseIf mu = 0.7 And pilA_nrlati = 2 Then
            Select Case pilA_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/32")
                    cb_bmin_a_ricav.Items.Add("300/27")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("250/46")
                    cb_bmin_a_ricav.Items.Add("350/40")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("350/53")
                    cb_bmin_a_ricav.Items.Add("450/40")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("350/57")
                    cb_bmin_a_ricav.Items.Add("450/51")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("450/70")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                ' The two-side 0.7 table reaches at most R180, so R240 shows a placeholder entry
                ' instead of a size.
                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("No res")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

            End Select

        ElseIf pilA_nrlati = 1 Then
            Select Case pilA_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("155/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("155/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("155/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("175/35")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("230/55")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("295/70")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

            End Select
        End If

    End Sub

#End Region

#Region "Localizzazioni"

#Region "Descrizione"

    ''' <summary>
    ''' Accepts any non-empty text as the description; empty text sets an error and keeps the
    ''' previous pilA_descri.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If b_eventoff Then
            Exit Sub
        End If

        Err_Prov.SetError(TextBox1, "")
        Dim str_in As String
        Try
            str_in = TextBox1.Text
        Catch ex As Exception
            Err_Prov.SetError(TextBox1, "Testo non adatto perchè:" + ex.Message)
            Exit Sub
        End Try

        If str_in = "" Then
            Err_Prov.SetError(TextBox1, "Testo non inserito!")
            Exit Sub
        End If

        pilA_descri = str_in
    End Sub
    ''' <summary>
    ''' Rebuilds the controls from the fields, so an emptied description box gets back the last
    ''' accepted text.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        AggiornaControlli_1()
    End Sub
#End Region

#Region "Formule si tabelle"

    ''' <summary>
    ''' Loads the class and type lists before AggiornaControlli_2 runs, after
    ''' ImpostaDimensioni(False).
    ''' </summary>
    Private Sub Formula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Formula.Click

        ImpostaDimensioni(False)

        CaricaClsAcciaio()

        AggiornaControlli_2()

    End Sub

    Private Sub Tabella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tabella.Click
        ImpostaDimensioni(True)

    End Sub

#End Region

    ''' <summary>
    ''' Fills the two selector lists from the stored 1-based codes and shows the design values
    ''' worked out from them, with no decimals in the current culture's format.
    ''' </summary>
    Public Sub CaricaClsAcciaio()

        cb_classecls.BeginUpdate()
        cb_classecls.Items.Clear()
        cb_classecls.Items.Add("C8/10")
        cb_classecls.Items.Add("C12/15")
        cb_classecls.Items.Add("C16/20")
        cb_classecls.Items.Add("C20/25")
        cb_classecls.Items.Add("C25/30")
        cb_classecls.Items.Add("C28/35")
        cb_classecls.Items.Add("C32/40")
        cb_classecls.Items.Add("C35/45")
        cb_classecls.Items.Add("C40/50")
        cb_classecls.Items.Add("C45/55")
        cb_classecls.Items.Add("C50/60")
        cb_classecls.Items.Add("C55/67")
        cb_classecls.Items.Add("C60/75")
        cb_classecls.Items.Add("C70/85")
        cb_classecls.Items.Add("C80/95")
        cb_classecls.Items.Add("C90/105")
        ' pilA_cls_ec is 1-based while the combo is 0-based: 4 selects index 3, which is "C20/25".
        ' A code of 0 gives -1, which clears the selection, and a code above 16 makes
        ' SelectedIndex throw.
        cb_classecls.SelectedIndex = pilA_cls_ec - 1
        cb_classecls.EndUpdate()

        ' ClsFck works from the stored code, not from the combo text, so the item order above must
        ' match the codes it expects.
        txt_fcd.Text = String.Format("{0:N0}", ClsFcd(ClsFck(pilA_cls_ec)))


        cb_tipoacc.BeginUpdate()
        cb_tipoacc.Items.Clear()
        cb_tipoacc.Items.Add("B450A")
        cb_tipoacc.Items.Add("B450C")
        ' Uses the same 1-based scheme: 1 is "B450A" and 2 is "B450C".
        cb_tipoacc.SelectedIndex = pilA_acc_ec - 1
        cb_tipoacc.EndUpdate()

        ' BarFyk is given the stored code and its result goes to BarFyd together with the factor
        ' 1.15.
        txt_fyd.Text = String.Format("{0:N0}", BarFyd(BarFyk(pilA_acc_ec), 1.15))


    End Sub

#End Region


End Class

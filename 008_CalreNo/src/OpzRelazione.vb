''' <summary>
''' Lets the user pick which of 25 report options (cb_1 to cb_24 plus cb_11b) are on, and mirrors
''' them in the matching public rel_cb_ variables that live outside this form. On load, the options
''' come either from pt_carpe.txt in the custom folder or from valori_default_rel. AssegnaValori
''' then copies the variables into the boxes. Confirming copies the boxes back into the variables
''' and closes the dialog with OK. The save button copies them the same way and also writes the
''' file, so the next load reads the new choices. Three master boxes (cb_4, cb_10, cb_16) enable or
''' disable their dependent boxes through AggiornaCheck.
''' </summary>
Public Class OpzRelazione


    ''' <summary>
    ''' Checks all 25 boxes. If cb_4, cb_10 or cb_16 was unchecked, it now changes, fires its
    ''' CheckedChanged handler, and AggiornaCheck re-enables that box's dependent group. The rel_cb_
    ''' variables are untouched until the user confirms or saves.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        cb_1.Checked = True
        cb_2.Checked = True
        cb_3.Checked = True
        cb_4.Checked = True
        cb_5.Checked = True
        cb_6.Checked = True
        cb_7.Checked = True
        cb_8.Checked = True
        cb_9.Checked = True
        cb_10.Checked = True
        cb_11.Checked = True
        cb_11b.Checked = True
        cb_12.Checked = True
        cb_13.Checked = True
        cb_14.Checked = True
        cb_15.Checked = True
        cb_16.Checked = True
        cb_17.Checked = True
        cb_18.Checked = True
        cb_19.Checked = True
        cb_20.Checked = True
        cb_21.Checked = True
        cb_22.Checked = True
        cb_23.Checked = True
        cb_24.Checked = True
    End Sub

    ''' <summary>
    ''' Unchecks all 25 boxes. A master box that was checked changes, so AggiornaCheck disables its
    ''' dependents. Those dependents are already unchecked here, so nothing disabled stays selected.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        cb_1.Checked = False
        cb_2.Checked = False
        cb_3.Checked = False
        cb_4.Checked = False
        cb_5.Checked = False
        cb_6.Checked = False
        cb_7.Checked = False
        cb_8.Checked = False
        cb_9.Checked = False
        cb_10.Checked = False
        cb_11.Checked = False
        cb_11b.Checked = False
        cb_12.Checked = False
        cb_13.Checked = False
        cb_14.Checked = False
        cb_15.Checked = False
        cb_16.Checked = False
        cb_17.Checked = False
        cb_18.Checked = False
        cb_19.Checked = False
        cb_20.Checked = False
        cb_21.Checked = False
        cb_22.Checked = False
        cb_23.Checked = False
        cb_24.Checked = False
    End Sub

    ''' <summary>
    ''' Clearing every variable first and then setting only the checked ones means each rel_cb_ ends
    ''' up exactly equal to its box's Checked value. The copy uses Checked alone and ignores
    ''' Enabled, so a box that is disabled but still checked is stored as True. Nothing is written
    ''' to disk here.
    ''' </summary>
    Private Sub btn_datiGen_confEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_datiGen_confEsci.Click

        'setta a false tutte le variabili pubbliche
        rel_cb_1 = False
        rel_cb_2 = False
        rel_cb_3 = False
        rel_cb_4 = False
        rel_cb_5 = False
        rel_cb_6 = False
        rel_cb_7 = False
        rel_cb_8 = False
        rel_cb_9 = False
        rel_cb_10 = False
        rel_cb_11 = False
        rel_cb_11b = False
        rel_cb_12 = False
        rel_cb_13 = False
        rel_cb_14 = False
        rel_cb_15 = False
        rel_cb_16 = False
        rel_cb_17 = False
        rel_cb_18 = False
        rel_cb_19 = False
        rel_cb_20 = False
        rel_cb_21 = False
        rel_cb_22 = False
        rel_cb_23 = False
        rel_cb_24 = False

        'setta a true tutte le variabili pubbliche come da check
        If cb_1.Checked Then
            rel_cb_1 = True
        End If
        If cb_2.Checked Then
            rel_cb_2 = True
        End If
        If cb_3.Checked Then
            rel_cb_3 = True
        End If
        If cb_4.Checked Then
            rel_cb_4 = True
        End If
        If cb_5.Checked Then
            rel_cb_5 = True
        End If
        If cb_6.Checked Then
            rel_cb_6 = True
        End If
        If cb_7.Checked Then
            rel_cb_7 = True
        End If
        If cb_8.Checked Then
            rel_cb_8 = True
        End If
        If cb_9.Checked Then
            rel_cb_9 = True
        End If
        If cb_10.Checked Then
            rel_cb_10 = True
        End If
        If cb_11.Checked Then
            rel_cb_11 = True
        End If
        If cb_11b.Checked Then
            rel_cb_11b = True
        End If
        If cb_12.Checked Then
            rel_cb_12 = True
        End If
        If cb_13.Checked Then
            rel_cb_13 = True
        End If
        If cb_14.Checked Then
            rel_cb_14 = True
        End If
        If cb_15.Checked Then
            rel_cb_15 = True
        End If
        If cb_16.Checked Then
            rel_cb_16 = True
        End If
        If cb_17.Checked Then
            rel_cb_17 = True
        End If
        If cb_18.Checked Then
            rel_cb_18 = True
        End If
        If cb_19.Checked Then
            rel_cb_19 = True
        End If
        If cb_20.Checked Then
            rel_cb_20 = True
        End If
        If cb_21.Checked Then
            rel_cb_21 = True
        End If
        If cb_22.Checked Then
            rel_cb_22 = True
        End If
        If cb_23.Checked Then
            rel_cb_23 = True
        End If
        If cb_24.Checked Then
            rel_cb_24 = True
        End If

        ' Assigning DialogResult to a form shown with ShowDialog closes it and returns OK to the
        ' caller, which can then read the rel_cb_ variables.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK


    End Sub

    ''' <summary>
    ''' The order matters: the variables are filled first, either from the custom file or from
    ''' defaults, and only then does AssegnaValori push them into the boxes. Calling AssegnaValori
    ''' earlier would show stale values.
    ''' </summary>
    Private Sub OpzRelazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If FileInCustom() Then
            SalvaApriImporta.ApriDaCustom("pt_carpe.txt")
        Else
            Call valori_default_rel()
        End If
        AssegnaValori()
    End Sub

    ''' <summary>
    ''' Only checks that the file exists at DirCustom joined with a backslash and pt_carpe.txt. It
    ''' does not open or validate the file, so an existing but unusable file still returns True and
    ''' takes the load branch.
    ''' </summary>
    Public Function FileInCustom() As Boolean
        If System.IO.File.Exists(g_dp.DirCustom & "\" & "pt_carpe.txt") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Every box is first set to False and then turned on where its variable is True, so the result
    ''' does not depend on the boxes' previous state. For example, rel_cb_10 True and rel_cb_12
    ''' False gives cb_10 checked and cb_12 unchecked. Changes to cb_4, cb_10 or cb_16 fire their
    ''' handlers and refresh the enabled state. A master box whose Checked value does not actually
    ''' change raises no event, so its group keeps whatever Enabled state it already had.
    ''' </summary>
    Public Sub AssegnaValori()
        cb_1.Checked = False
        cb_2.Checked = False
        cb_3.Checked = False
        cb_4.Checked = False
        cb_5.Checked = False
        cb_6.Checked = False
        cb_7.Checked = False
        cb_8.Checked = False
        cb_9.Checked = False
        cb_10.Checked = False
        cb_11.Checked = False
        cb_11b.Checked = False
        cb_12.Checked = False
        cb_13.Checked = False
        cb_14.Checked = False
        cb_15.Checked = False
        cb_16.Checked = False
        cb_17.Checked = False
        cb_18.Checked = False
        cb_19.Checked = False
        cb_20.Checked = False
        cb_21.Checked = False
        cb_22.Checked = False
        cb_23.Checked = False
        cb_24.Checked = False
        If rel_cb_1 Then
            cb_1.Checked = True
        End If
        If rel_cb_2 Then
            cb_2.Checked = True
        End If
        If rel_cb_3 Then
            cb_3.Checked = True
        End If
        If rel_cb_4 Then
            cb_4.Checked = True
        End If
        If rel_cb_5 Then
            cb_5.Checked = True
        End If
        If rel_cb_6 Then
            cb_6.Checked = True
        End If
        If rel_cb_7 Then
            cb_7.Checked = True
        End If
        If rel_cb_8 Then
            cb_8.Checked = True
        End If
        If rel_cb_9 Then
            cb_9.Checked = True
        End If
        If rel_cb_10 Then
            cb_10.Checked = True
        End If
        If rel_cb_11 Then
            cb_11.Checked = True
        End If
        If rel_cb_11b Then
            cb_11b.Checked = True
        End If
        If rel_cb_12 Then
            cb_12.Checked = True
        End If
        If rel_cb_13 Then
            cb_13.Checked = True
        End If
        If rel_cb_14 Then
            cb_14.Checked = True
        End If
        If rel_cb_15 Then
            cb_15.Checked = True
        End If
        If rel_cb_16 Then
            cb_16.Checked = True
        End If
        If rel_cb_17 Then
            cb_17.Checked = True
        End If
        If rel_cb_18 Then
            cb_18.Checked = True
        End If
        If rel_cb_19 Then
            cb_19.Checked = True
        End If
        If rel_cb_20 Then
            cb_20.Checked = True
        End If
        If rel_cb_21 Then
            cb_21.Checked = True
        End If
        If rel_cb_22 Then
            cb_22.Checked = True
        End If
        If rel_cb_23 Then
            cb_23.Checked = True
        End If
        If rel_cb_24 Then
            cb_24.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Performs the same box-to-variable copy as the confirm button, then persists it. It does not
    ''' set DialogResult, so the form stays open after saving.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        'setta a false tutte le variabili pubbliche
        rel_cb_1 = False
        rel_cb_2 = False
        rel_cb_3 = False
        rel_cb_4 = False
        rel_cb_5 = False
        rel_cb_6 = False
        rel_cb_7 = False
        rel_cb_8 = False
        rel_cb_9 = False
        rel_cb_10 = False
        rel_cb_11 = False
        rel_cb_11b = False
        rel_cb_12 = False
        rel_cb_13 = False
        rel_cb_14 = False
        rel_cb_15 = False
        rel_cb_16 = False
        rel_cb_17 = False
        rel_cb_18 = False
        rel_cb_19 = False
        rel_cb_20 = False
        rel_cb_21 = False
        rel_cb_22 = False
        rel_cb_23 = False
        rel_cb_24 = False

        'setta a true tutte le variabili pubbliche come da check
        If cb_1.Checked Then
            rel_cb_1 = True
        End If
        If cb_2.Checked Then
            rel_cb_2 = True
        End If
        If cb_3.Checked Then
            rel_cb_3 = True
        End If
        If cb_4.Checked Then
            rel_cb_4 = True
        End If
        If cb_5.Checked Then
            rel_cb_5 = True
        End If
        If cb_6.Checked Then
            rel_cb_6 = True
        End If
        If cb_7.Checked Then
            rel_cb_7 = True
        End If
        If cb_8.Checked Then
            rel_cb_8 = True
        End If
        If cb_9.Checked Then
            rel_cb_9 = True
        End If
        If cb_10.Checked Then
            rel_cb_10 = True
        End If
        If cb_11.Checked Then
            rel_cb_11 = True
        End If
        If cb_11b.Checked Then
            rel_cb_11b = True
        End If
        If cb_12.Checked Then
            rel_cb_12 = True
        End If
        If cb_13.Checked Then
            rel_cb_13 = True
        End If
        If cb_14.Checked Then
            rel_cb_14 = True
        End If
        If cb_15.Checked Then
            rel_cb_15 = True
        End If
        If cb_16.Checked Then
            rel_cb_16 = True
        End If
        If cb_17.Checked Then
            rel_cb_17 = True
        End If
        If cb_18.Checked Then
            rel_cb_18 = True
        End If
        If cb_19.Checked Then
            rel_cb_19 = True
        End If
        If cb_20.Checked Then
            rel_cb_20 = True
        End If
        If cb_21.Checked Then
            rel_cb_21 = True
        End If
        If cb_22.Checked Then
            rel_cb_22 = True
        End If
        If cb_23.Checked Then
            rel_cb_23 = True
        End If
        If cb_24.Checked Then
            rel_cb_24 = True
        End If
        ' Saves under the same file name that FileInCustom and the load handler look for, so from
        ' the next opening on these choices take the place of valori_default_rel.
        SalvaApriImporta.SalvaInCustom("pt_carpe.txt")
        ' The message is shown with g_dp.TitoloProg as the caption after the save call returns.
        MessageBox.Show("Scelte per Relazione Ridotta salvati nella cartella CUSTOM per nuovi lalori", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)


    End Sub

    ''' <summary>
    ''' The font scaling runs after InitializeComponent, because the controls it works on must
    ''' already exist.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub
    ''' <summary>
    ''' cb_4 gates cb_5 and cb_6; cb_10 gates cb_11, cb_11b and cb_12 to cb_15; cb_16 gates cb_17 to
    ''' cb_23. The other boxes, including cb_24, are never disabled here. Only Enabled changes,
    ''' never Checked. For example, unchecking cb_10 while cb_12 is checked leaves cb_12 checked but
    ''' greyed out, and confirming still stores rel_cb_12 as True.
    ''' </summary>
    Public Sub AggiornaCheck()
        If cb_4.Checked Then
            cb_5.Enabled = True
            cb_6.Enabled = True
        Else
            cb_5.Enabled = False
            cb_6.Enabled = False
        End If
        If cb_10.Checked Then
            cb_11.Enabled = True
            cb_11b.Enabled = True
            cb_12.Enabled = True
            cb_13.Enabled = True
            cb_14.Enabled = True
            cb_15.Enabled = True
        Else
            cb_11.Enabled = False
            cb_11b.Enabled = False
            cb_12.Enabled = False
            cb_13.Enabled = False
            cb_14.Enabled = False
            cb_15.Enabled = False
        End If
        If cb_16.Checked Then
            cb_17.Enabled = True
            cb_18.Enabled = True
            cb_19.Enabled = True
            cb_20.Enabled = True
            cb_21.Enabled = True
            cb_22.Enabled = True
            cb_23.Enabled = True
        Else
            cb_17.Enabled = False
            cb_18.Enabled = False
            cb_19.Enabled = False
            cb_20.Enabled = False
            cb_21.Enabled = False
            cb_22.Enabled = False
            cb_23.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Each of the three master handlers re-evaluates all three groups, not just its own. They fire
    ''' on user clicks and on code changes alike, including those from Button1, Button2 and
    ''' AssegnaValori.
    ''' </summary>
    Private Sub cb_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_4.CheckedChanged
        AggiornaCheck()
    End Sub

    Private Sub cb_10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_10.CheckedChanged
        AggiornaCheck()
    End Sub

    Private Sub cb_16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_16.CheckedChanged
        AggiornaCheck()
    End Sub

End Class

' Edits the column input values held in shared pilB_ fields through the form's controls. On load
' the fields are copied into bk_ fields, then the controls are filled while b_eventoff is True so
' their change events do nothing. Afterwards each combo or text handler writes a valid entry back
' to its field, shows the derived strengths, and clears txt_rminuti and cb_bmin_a_ricav so that
' old results are not left on screen. Leaving a text box calls AggiornaControlli, which rewrites
' every control from the fields and so reformats the typed text.
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing
Imports MideVan

Partial Public Class PilastriB
    Inherits System.Windows.Forms.Form

    Private Sub PilastriB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The copy is taken before any control is filled, so it holds the values the form opened
        ' with; backup_ripristina copies them back field by field in the same way.
        backup_crea()
        ' Filling the controls fires their TextChanged and SelectedIndexChanged handlers; with the
        ' flag set they exit at once instead of reparsing the values and clearing results.
        b_eventoff = True
        AggiornaControlli()
        CaricaClsAcciaio()
        b_eventoff = False

    End Sub

    Private Sub backup_crea()
        bk_pilB_nfuoco = pilB_nfuoco
        bk_pilB_calcol = pilB_calcol
        bk_pilB_rminut = pilB_rminut
        bk_pilB_cls_ec = pilB_cls_ec
        bk_pilB_cls_ac = pilB_cls_ac
        bk_pilB_acc_ec = pilB_acc_ec
        bk_pilB_acc_as = pilB_acc_as
        bk_pilB_descri = pilB_descri

        bk_pilB_ba_015_01 = pilB_ba_015_01
        bk_pilB_ba_015_05 = pilB_ba_015_05
        bk_pilB_ba_015_10 = pilB_ba_015_10
        bk_pilB_ba_030_01 = pilB_ba_030_01
        bk_pilB_ba_030_05 = pilB_ba_030_05
        bk_pilB_ba_030_10 = pilB_ba_030_10
        bk_pilB_ba_050_01 = pilB_ba_050_01
        bk_pilB_ba_050_05 = pilB_ba_050_05
        bk_pilB_ba_050_10 = pilB_ba_050_10
        bk_pilB_ba_070_01 = pilB_ba_070_01
        bk_pilB_ba_070_05 = pilB_ba_070_05
        bk_pilB_ba_070_10 = pilB_ba_070_10
    End Sub

    Private Sub backup_ripristina()
        pilB_nfuoco = bk_pilB_nfuoco
        pilB_calcol = bk_pilB_calcol
        pilB_rminut = bk_pilB_rminut
        pilB_cls_ec = bk_pilB_cls_ec
        pilB_cls_ac = bk_pilB_cls_ac
        pilB_acc_ec = bk_pilB_acc_ec
        pilB_acc_as = bk_pilB_acc_as
        pilB_descri = bk_pilB_descri

        pilB_ba_015_01 = bk_pilB_ba_015_01
        pilB_ba_015_05 = bk_pilB_ba_015_05
        pilB_ba_015_10 = bk_pilB_ba_015_10
        pilB_ba_030_01 = bk_pilB_ba_030_01
        pilB_ba_030_05 = bk_pilB_ba_030_05
        pilB_ba_030_10 = bk_pilB_ba_030_10
        pilB_ba_050_01 = bk_pilB_ba_050_01
        pilB_ba_050_05 = bk_pilB_ba_050_05
        pilB_ba_050_10 = bk_pilB_ba_050_10
        pilB_ba_070_01 = bk_pilB_ba_070_01
        pilB_ba_070_05 = bk_pilB_ba_070_05
        pilB_ba_070_10 = bk_pilB_ba_070_10
    End Sub


#Region "Routine: AggiornaControlli"

    Public Sub AggiornaControlli()

        Dim b_eventoff_prec As Boolean = b_eventoff
        b_eventoff = True

        txt_ac.Text = String.Format("{0:N2}", pilB_cls_ac)
        Err_Prov.SetError(txt_ac, "")


        txt_as.Text = String.Format("{0:N2}", pilB_acc_as)
        Err_Prov.SetError(txt_as, "")

        ' Shows the design strengths derived from the stored class codes; the fixed 1.15 is passed
        ' unchanged as the second argument of BarFyd.
        txt_fcd.Text = String.Format("{0:N0}", NorNTC14gen08.ClsFcd(NorNTC14gen08.ClsFck(pilB_cls_ec)))
        txt_fyd.Text = String.Format("{0:N0}", NorNTC14gen08.BarFyd(NorNTC14gen08.BarFyk(pilB_acc_ec), 1.15))

        txt_nfuoco.Text = pilB_nfuoco.ToString
        Err_Prov.SetError(txt_nfuoco, "")

        ' Calcola_n and Calcola_omega are called before pilB_nutili is displayed and before
        ' pilB_nutili and pilB_omegau go to Carica_bmin_a, so keep them ahead of those lines.
        Dim pp As Double = Calcola_n()
        Dim qq As Double = Calcola_omega()

        txt_nutiliz.Text = pilB_nutili.ToString

        txt_descri.Text = pilB_descri
        Err_Prov.SetError(txt_descri, "")

        ' Only the values 1 and 2 are handled; any other value leaves the radio buttons and group
        ' boxes as they were. Each branch enables just the group that belongs to the checked mode.
        If pilB_calcol = 1 Then 'rb_resist e rb_dimenz aggiornanti
            rb_calcola_resist.Checked = True
            rb_calcola_dimensioni.Checked = False

            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False

        ElseIf pilB_calcol = 2 Then

            rb_calcola_dimensioni.Checked = True
            rb_calcola_resist.Checked = False

            gb_calcola_dimensioni.Enabled = True
            gb_calcola_resist.Enabled = False
        End If

        Carica_bmin_a(pilB_nutili, pilB_omegau)
        ' The list is rebuilt on every refresh and reselects the stored time. Item order is the
        ' Resistenza value, so entry 0 is 30 min and entry 5 is 240 min.
        cb_rminuti.Items.Clear()
        cb_rminuti.BeginUpdate()
        cb_rminuti.Items.Add("30 min")
        cb_rminuti.Items.Add("60 min")
        cb_rminuti.Items.Add("90 min")
        cb_rminuti.Items.Add("120 min")
        cb_rminuti.Items.Add("180 min")
        cb_rminuti.Items.Add("240 min")
        ' pilB_rminut must be 0 to 5, or -1 for no selection, since ComboBox throws for any other
        ' index. Example: 3 selects 120 min.
        cb_rminuti.SelectedIndex = pilB_rminut
        cb_rminuti.EndUpdate()


        ' The flag goes back to the value the caller had, so a caller that suppressed events keeps
        ' them suppressed.
        b_eventoff = b_eventoff_prec

    End Sub

#End Region

#Region "Caricamento classi cls e acciaio negli ComboBox"

    ''' <summary>
    ''' Unlike the time list, these lists are only appended to, never cleared; Load calls this once
    ''' while the event flag is set.
    ''' </summary>
    Public Sub CaricaClsAcciaio()

        cb_classecls.BeginUpdate()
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
        ' Stored codes start at 1 while combo indices start at 0: pilB_cls_ec = 5 selects index 4,
        ' C25/30, and the handler adds the 1 back. Valid codes are 1 to 16.
        cb_classecls.SelectedIndex = pilB_cls_ec - 1
        cb_classecls.EndUpdate()

        cb_tipoacc.BeginUpdate()
        cb_tipoacc.Items.Add("B450A")
        cb_tipoacc.Items.Add("B450C")
        ' Same offset here: code 1 is B450A and code 2 is B450C.
        cb_tipoacc.SelectedIndex = pilB_acc_ec - 1
        cb_tipoacc.EndUpdate()

    End Sub

#End Region

#Region "Selezione e modifica Classe del Calcestruzzo e Calss Acciaio"

    Private Sub cb_classecls_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_classecls.SelectedIndexChanged
        If b_eventoff Then Exit Sub
        ' Turns the 0-based selection back into the 1-based class code that ClsFck receives.
        pilB_cls_ec = cb_classecls.SelectedIndex + 1
        txt_fcd.Text = String.Format("{0:N0}", NorNTC14gen08.ClsFcd(NorNTC14gen08.ClsFck(pilB_cls_ec)))
        ' Refreshes every control from the fields; the results are cleared after this so the new
        ' class is not shown beside outputs computed for the old one.
        AggiornaControlli()
        txt_rminuti.Text = ""
        cb_bmin_a_ricav.Items.Clear()

    End Sub

    Private Sub cb_tipoacc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_tipoacc.SelectedIndexChanged
        If b_eventoff Then Exit Sub
        pilB_acc_ec = cb_tipoacc.SelectedIndex + 1
        txt_fyd.Text = String.Format("{0:N0}", NorNTC14gen08.BarFyd(NorNTC14gen08.BarFyk(pilB_acc_ec), 1.15))
        AggiornaControlli()
        txt_rminuti.Text = ""
        cb_bmin_a_ricav.Items.Clear()


    End Sub

#End Region

#Region "Leggere input area calcestruzzo e acciaio (txt_ac txt_as)"

    ''' <summary>
    ''' Runs on every keystroke. Double.Parse uses the current culture; text that fails to parse, or
    ''' a value of zero or less, sets an error icon and leaves pilB_cls_ac at its last valid value.
    ''' Example: typing 0 shows Valore non corretto while the field keeps, say, 900.
    ''' </summary>
    Private Sub txt_ac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ac.TextChanged
        If b_eventoff Then Exit Sub

        Err_Prov.SetError(txt_ac, "")
        Dim temp As Double
        Try
            temp = Double.Parse(txt_ac.Text)
        Catch ex As Exception
            Err_Prov.SetError(txt_ac, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try
        If temp <= 0 Then
            Err_Prov.SetError(txt_ac, "Valore non corretto.")
            Exit Sub
        End If

        ' Only a valid value gets this far, so an invalid keystroke does not clear the results.
        pilB_cls_ac = temp
        txt_rminuti.Text = ""
        cb_bmin_a_ricav.Items.Clear()
    End Sub
    ''' <summary>
    ''' On leaving, the box is rewritten from the field with two decimals, so 1200 becomes 1,200.00
    ''' under a culture that uses those separators, and a rejected entry is replaced by the last
    ''' valid value with its error cleared.
    ''' </summary>
    Private Sub txt_ac_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ac.Leave
        If b_eventoff Then Exit Sub
        AggiornaControlli()
    End Sub


    ''' <summary>
    ''' Same parse-and-reject rule as txt_ac, here feeding pilB_acc_as.
    ''' </summary>
    Private Sub txt_as_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_as.TextChanged
        If b_eventoff Then Exit Sub

        Err_Prov.SetError(txt_as, "")
        Dim temp As Double
        Try
            temp = Double.Parse(txt_as.Text)
        Catch ex As Exception
            Err_Prov.SetError(txt_as, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try
        If temp <= 0 Then
            Err_Prov.SetError(txt_as, "Valore non corretto.")
            Exit Sub
        End If

        pilB_acc_as = temp
        txt_rminuti.Text = ""
        cb_bmin_a_ricav.Items.Clear()
    End Sub

    ''' <summary>
    ''' Same rewrite on leave as txt_ac, with two decimals.
    ''' </summary>
    Private Sub txt_as_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_as.Leave
        If b_eventoff Then Exit Sub
        AggiornaControlli()
    End Sub

#End Region

#Region "Leggere input (txt_nfuoco)"

    ''' <summary>
    ''' Same parse-and-keep rule as the areas. Like the areas, a valid value clears the earlier results.
    ''' </summary>
    Private Sub txt_nfuoco_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nfuoco.TextChanged
        If b_eventoff Then Exit Sub


        Err_Prov.SetError(txt_nfuoco, "")
        Dim temp As Double
        Try
            temp = Double.Parse(txt_nfuoco.Text)
        Catch ex As Exception
            Err_Prov.SetError(txt_nfuoco, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try
        If temp <= 0 Then
            Err_Prov.SetError(txt_nfuoco, "Valore non corretto")
            Exit Sub
        End If

        ' The parsed Double is stored as it is; AggiornaControlli shows it back through ToString
        ' rather than a fixed numeric format.
        pilB_nfuoco = temp
        txt_rminuti.Text = ""
        cb_bmin_a_ricav.Items.Clear()
    End Sub

    ''' <summary>
    ''' Rewrites the box from pilB_nfuoco, so a rejected entry gives way to the last accepted value.
    ''' </summary>
    Private Sub txt_nfuoco_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nfuoco.Leave
        If b_eventoff Then Exit Sub

        AggiornaControlli()

    End Sub

#End Region

End Class

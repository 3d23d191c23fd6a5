' Lets the user pick, through four radio buttons, the decimal and group separators for plain
' numbers and for currency, shows a live preview, and applies them through
' OpzioniLingua.ImpostaFormatoNumeri. Each radio button's CheckedChanged handler runs
' CtrAggiornaValori, which fills the four separator text boxes and sets which controls are
' enabled. It then runs CtrAggiornaAnteprima, which formats fixed sample values with those
' separators. Editing a separator box refreshes only the preview. The apply button checks the four
' boxes, sends them to OpzioniLingua, and then disables itself.
Imports System.Globalization

Public Class Principale

#Region " Sottoprogrammi "
    ''' <summary>
    ''' Aggiorna le TextBox in base alla selezionata impostazione
    ''' </summary>
    Private Sub CtrAggiornaValori()
        ' The branch depends only on which radio button is checked, not on the sender, so repeated
        ' calls during one switch give the same result. The it-IT culture is built with
        ' useUserOverride False, so its stock separators are used, not any user-customised ones.
        If c_rb0.Checked Then
            c_num_sde.Enabled = False
            c_num_src.Enabled = False
            c_val_sde.Enabled = False
            c_val_src.Enabled = False
            Try
                Dim cult As New CultureInfo("it-IT", False)
                c_num_sde.Text = cult.NumberFormat.NumberDecimalSeparator
                c_num_src.Text = cult.NumberFormat.NumberGroupSeparator
                c_val_sde.Text = cult.NumberFormat.CurrencyDecimalSeparator
                c_val_src.Text = cult.NumberFormat.CurrencyGroupSeparator
            Catch ex As Exception
                MessageBox.Show(ex.Message, "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
                c_num_sde.Text = String.Empty
                c_num_src.Text = String.Empty
                c_val_sde.Text = String.Empty
                c_val_src.Text = String.Empty
            End Try
            c_imp.Enabled = True

        ElseIf c_rb1.Checked Then
            c_num_sde.Enabled = False
            c_num_src.Enabled = False
            c_val_sde.Enabled = False
            c_val_src.Enabled = False
            ' A fixed preset: a point for decimals and a single space for grouping, for both
            ' numbers and currency.
            c_num_sde.Text = "."
            c_num_src.Text = " "
            c_val_sde.Text = "."
            c_val_src.Text = " "
            c_imp.Enabled = True

        ElseIf c_rb2.Checked Then
            ' Custom mode: the boxes become editable and start empty, so the apply button stays
            ' blocked by validation until all four are filled.
            c_num_sde.Enabled = True
            c_num_src.Enabled = True
            c_val_sde.Enabled = True
            c_val_src.Enabled = True
            c_num_sde.Text = String.Empty
            c_num_src.Text = String.Empty
            c_val_sde.Text = String.Empty
            c_val_src.Text = String.Empty
            c_imp.Enabled = True

        ElseIf c_rb3.Checked Then
            c_num_sde.Enabled = False
            c_num_src.Enabled = False
            c_val_sde.Enabled = False
            c_val_src.Enabled = False
            ' The four variables start empty and are shown as they stand after the call, so this
            ' option displays the separators OpzioniLingua reports.
            Dim separatoreDecimali As String = String.Empty
            Dim separatoreMigliaia As String = String.Empty
            Dim separatoreValutaDecimali As String = String.Empty
            Dim separatoreValutaMigliaia As String = String.Empty
            Try
                Dim strMessage As String = OpzioniLingua.RecuperaFormatoNumeri(separatoreDecimali, separatoreMigliaia, separatoreValutaDecimali, separatoreValutaMigliaia)
                ' An empty message means success; any other text is treated as an error
                ' description.
                If String.IsNullOrEmpty(strMessage) Then
                    c_num_sde.Text = separatoreDecimali
                    c_num_src.Text = separatoreMigliaia
                    c_val_sde.Text = separatoreValutaDecimali
                    c_val_src.Text = separatoreValutaMigliaia
                Else
                    MessageBox.Show(strMessage, "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    c_num_sde.Text = String.Empty
                    c_num_src.Text = String.Empty
                    c_val_sde.Text = String.Empty
                    c_val_src.Text = String.Empty
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
                c_num_sde.Text = String.Empty
                c_num_src.Text = String.Empty
                c_val_sde.Text = String.Empty
                c_val_src.Text = String.Empty
            End Try
            ' This option only displays values, so applying is turned off.
            c_imp.Enabled = False

        Else
            ' No radio button is checked: everything is cleared and locked.
            c_num_sde.Enabled = False
            c_num_src.Enabled = False
            c_val_sde.Enabled = False
            c_val_src.Enabled = False
            c_num_sde.Text = String.Empty
            c_num_src.Text = String.Empty
            c_val_sde.Text = String.Empty
            c_val_src.Text = String.Empty
            c_imp.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Aggiorna le TextBox di Anteprima
    ''' </summary>
    Private Sub CtrAggiornaAnteprima()
        ' A fresh culture is built on every call, so separators typed earlier never carry over
        ' into the next preview.
        Dim itaCult As CultureInfo = Nothing
        Try
            itaCult = New CultureInfo("it-IT", False)
        Catch ex As Exception
            c_num_ant.Text = String.Empty
            c_val_ant.Text = String.Empty
            Exit Sub
        End Try

        Try
            ' Setting a separator the culture rejects throws. The number and currency previews are
            ' in separate Try blocks, so a bad number separator blanks only the number preview.
            itaCult.NumberFormat.NumberDecimalSeparator = c_num_sde.Text
            itaCult.NumberFormat.NumberGroupSeparator = c_num_src.Text
            ' "N" uses the culture's default two decimals. With "," as the decimal separator and
            ' "." as the group separator this gives 1.508.000,73. With the rb1 preset it gives 1
            ' 508 000.73.
            c_num_ant.Text = String.Format(itaCult, "{0:N}", 1508000.73)
        Catch ex As Exception
            c_num_ant.Text = String.Empty
        End Try

        Try
            itaCult.NumberFormat.CurrencyDecimalSeparator = c_val_sde.Text
            itaCult.NumberFormat.CurrencyGroupSeparator = c_val_src.Text
            ' "C" also adds the culture's currency symbol and placement around the grouped digits.
            ' With "," and "." the digits read 4.601.000,97.
            c_val_ant.Text = String.Format(itaCult, "{0:C}", 4601000.97)
        Catch ex As Exception
            c_val_ant.Text = String.Empty
        End Try
    End Sub
#End Region

#Region " Metodi della Form "
    ''' <summary>
    ''' Aggiorna i dati quando cambia la selezione
    ''' </summary>
    Private Sub c_rb0_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_rb0.CheckedChanged
        ' CheckedChanged fires for the button being unchecked as well as the one being checked, so
        ' one switch can run this pair more than once.
        CtrAggiornaValori()
        CtrAggiornaAnteprima()
    End Sub

    ''' <summary>
    ''' Aggiorna i dati quando cambia la selezione
    ''' </summary>
    Private Sub c_rb1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_rb1.CheckedChanged
        CtrAggiornaValori()
        CtrAggiornaAnteprima()
    End Sub

    ''' <summary>
    ''' Aggiorna i dati quando cambia la selezione
    ''' </summary>
    Private Sub c_rb2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_rb2.CheckedChanged
        CtrAggiornaValori()
        CtrAggiornaAnteprima()
    End Sub

    ''' <summary>
    ''' Aggiorna i dati quando cambia la selezione
    ''' </summary>
    Private Sub c_rb3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_rb3.CheckedChanged
        CtrAggiornaValori()
        CtrAggiornaAnteprima()
    End Sub

    ''' <summary>
    ''' Imposta il formato dei numeri: numeri e importi
    ''' </summary>
    Private Sub c_imp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_imp.Click
        'controlli

        If String.IsNullOrEmpty(c_num_sde.Text) Then
            ' The boxes are checked in a fixed order. The first box that is empty or longer than
            ' three characters shows its message and stops the click, so nothing is applied.
            MessageBox.Show("Inserire almeno un carattere per ogni simbolo.", "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If c_num_sde.Text.Length > 3 Then
            MessageBox.Show("Inserire al massimo tre caratteri per ogni simbolo.", "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If String.IsNullOrEmpty(c_num_src.Text) Then
            MessageBox.Show("Inserire almeno un carattere per ogni simbolo.", "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If c_num_src.Text.Length > 3 Then
            MessageBox.Show("Inserire al massimo tre caratteri per ogni simbolo.", "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If String.IsNullOrEmpty(c_val_sde.Text) Then
            MessageBox.Show("Inserire almeno un carattere per ogni simbolo.", "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If c_val_sde.Text.Length > 3 Then
            MessageBox.Show("Inserire al massimo tre caratteri per ogni simbolo.", "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If String.IsNullOrEmpty(c_val_src.Text) Then
            MessageBox.Show("Inserire almeno un carattere per ogni simbolo.", "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If c_val_src.Text.Length > 3 Then
            MessageBox.Show("Inserire al massimo tre caratteri per ogni simbolo.", "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            ' As with RecuperaFormatoNumeri, an empty return means the separators were applied.
            ' Otherwise the returned text is shown as the error.
            Dim strMessage As String = OpzioniLingua.ImpostaFormatoNumeri(c_num_sde.Text, c_num_src.Text, c_val_sde.Text, c_val_src.Text)
            If String.IsNullOrEmpty(strMessage) Then
                MessageBox.Show("Impostazioni effettuate!", "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(strMessage, "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "IS OpzioniLingua", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The button is disabled whatever the outcome, even after an error. Typing in the boxes
        ' does not re-enable it, because their TextChanged handlers only refresh the preview. Only
        ' selecting an option other than rb3 turns it back on.
        c_imp.Enabled = False
    End Sub

    ''' <summary>
    ''' Chiude l'applicazione
    ''' </summary>
    Private Sub c_esc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_esc.Click
        ' Closes this form.
        Close()
    End Sub

    Private Sub c_num_sde_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_num_sde.TextChanged
        ' This also fires when CtrAggiornaValori assigns the box's Text. During a radio switch the
        ' preview is therefore rebuilt once per changed box, sometimes while the other boxes still
        ' hold their old values.
        CtrAggiornaAnteprima()
    End Sub

    Private Sub c_num_src_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_num_src.TextChanged
        CtrAggiornaAnteprima()
    End Sub

    Private Sub c_val_sde_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_val_sde.TextChanged
        CtrAggiornaAnteprima()
    End Sub

    Private Sub c_val_src_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_val_src.TextChanged
        CtrAggiornaAnteprima()
    End Sub
#End Region

End Class

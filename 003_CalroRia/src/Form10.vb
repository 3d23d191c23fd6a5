' Edits the general job data kept in shared dg_* variables. On load those values are copied into
' the text boxes. Button1 checks each field: a valid one is written straight back and cleared of
' its error mark, and an invalid one turns red with an error-provider message. The form closes
' only when every field passes. Button2 closes without validating, and ApriTasto picks a logo file
' unless demo mode is active.
Imports MideVan
Public Class Form10

    Public Sub New()
        MyBase.New()
        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        WGui.ScalaFontDpi(Me, 96) ' Codice Autogenerato per adattmento font alle risoluzioni

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loading only copies the shared values; nothing is written back until Button1 is pressed.
        txt_impresa.Text = dg_impresa
        txt_committente.Text = dg_commit
        txt_locsito.Text = dg_locsito
        txt_dataril.Text = dg_dataril.ToString
        txt_operatore.Text = dg_oper
        txt_caratteristiche.Text = dg_caratt

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'controllare input e poi salvare tutto e restituire dati a maschera calling
        Dim listErr As Boolean = False
        ' Only an empty text fails here, so a text of spaces counts as filled. A valid field is
        ' stored at once, even if a later field fails and the form stays open.
        If txt_impresa.Text.Length > 0 Then
            dg_impresa = txt_impresa.Text
            txt_impresa.BackColor = System.Drawing.SystemColors.Window
            err_prov.SetError(txt_impresa, "")
        Else
            listErr = True
            txt_impresa.BackColor = System.Drawing.Color.Red
            err_prov.SetError(txt_impresa, "Inserire nome Impresa")
        End If

        If txt_committente.Text.Length > 0 Then
            dg_commit = txt_committente.Text
            txt_committente.BackColor = System.Drawing.SystemColors.Window
            err_prov.SetError(txt_committente, "")
        Else
            listErr = True
            txt_committente.BackColor = System.Drawing.Color.Red
            err_prov.SetError(txt_committente, "Inserire committente")
        End If

        If txt_locsito.Text.Length > 0 Then
            dg_locsito = txt_locsito.Text
            txt_locsito.BackColor = System.Drawing.SystemColors.Window
            err_prov.SetError(txt_locsito, "")
        Else
            listErr = True
            txt_locsito.BackColor = System.Drawing.Color.Red
            err_prov.SetError(txt_locsito, "Inserire località sito")
        End If


        ' The mark is cleared before parsing, because only the Catch branch sets it again.
        err_prov.SetError(txt_dataril, "")
        Try
            ' Date.Parse uses the current culture. Any parse exception marks the field red and
            ' shows the exception message in its tooltip, and dg_dataril keeps its old value.
            dg_dataril = Date.Parse(txt_dataril.Text)
            txt_dataril.BackColor = System.Drawing.SystemColors.Window
        Catch ex As Exception
            listErr = True
            txt_dataril.BackColor = System.Drawing.Color.Red
            err_prov.SetError(txt_dataril, "Testo non adatto perchè: " + ex.Message)
        End Try

        If txt_operatore.Text.Length > 0 Then
            dg_oper = txt_operatore.Text
            txt_operatore.BackColor = System.Drawing.SystemColors.Window
            err_prov.SetError(txt_operatore, "")
        Else
            listErr = True
            txt_operatore.BackColor = System.Drawing.Color.Red
            err_prov.SetError(txt_operatore, "Inserire dati operatore")
        End If

        If txt_caratteristiche.Text.Length > 0 Then
            dg_caratt = txt_caratteristiche.Text
            txt_caratteristiche.BackColor = System.Drawing.SystemColors.Window
            err_prov.SetError(txt_caratteristiche, "")
        Else
            listErr = True
            txt_caratteristiche.BackColor = System.Drawing.Color.Red
            err_prov.SetError(txt_caratteristiche, "Inserire caratteristiche generali o specificarne l'assenza")
        End If

        ' With any failure the form stays open with the red fields marked, so the user can correct
        ' them and press again.
        If Not listErr Then
            Me.Close()
        End If

    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub ApriTasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApriTasto.Click

        ' Demo mode stops before the dialog opens, so dg_filogo cannot change.
        If g_dp.DemoAttiva Then
            MessageBox.Show("In modalità DEMO non è possibile cambiare l'icona dell'Impresa.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        With ApriFile
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "Bitmap Files (*.bmp)|*.bmp;*.gif*;*.jpg;*.ico"

            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' The chosen path is stored right away and shown on the button. Closing with
                ' Button2 leaves it in place.
                dg_filogo = .FileName
                ApriTasto.Text = dg_filogo
            End If

        End With


    End Sub

End Class

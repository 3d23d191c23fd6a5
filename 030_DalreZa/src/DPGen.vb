' Lets the user pick one penetrometer type and two integer percentages from 0 to 100. All three
' values live in shared globals (gs_pundp, gs_erdpsh, gs_ermeardi), not in the form. On load the
' form copies those globals into the bk_ fields, checks the button that matches gs_pundp and shows
' that type's spec sheet through the same handler that mouse hover uses. Each text box writes its
' global as soon as it loses focus, so the globals change before Conferma; Conferma validates both
' boxes again and stores the checked type, while Annulla writes the copy back. The user-defined
' type reads its figures from the gs_dp_ globals, which are edited in the DPutente dialog.
Imports MideVan.WGui
Imports System.Windows.Forms

Public Class DPGen
    ''' <summary>
    ''' Copy of the three globals, taken by backup_crea on load and written back by
    ''' backup_ripristina when the user presses Annulla.
    ''' </summary>
    Dim bk_pundp As TipoDP
    Dim bk_erdpsh As Integer
    Dim bk_ermeardi As Integer

    Private Sub DPGen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The copy must be taken before anything else runs, because the LostFocus handlers later
        ' write straight into the globals.
        backup_crea()
        ' Each branch checks the matching button and then calls its hover handler to fill
        ' tb_penetrometri and highlight that button. The handlers ignore sender and e, so passing
        ' Load's arguments is harmless. If gs_pundp matches no case, this code checks nothing and
        ' shows no spec sheet.
        Select Case gs_pundp
            Case TipoDP.dpl
                Butt_dpl.Checked = True
                Butt_dpl_MouseHover(sender, e)
            Case TipoDP.dph
                Butt_dph.Checked = True
                Butt_dph_MouseHover(sender, e)
            Case TipoDP.dpsh
                Butt_dpsh.Checked = True
                Butt_dpsh_MouseHover(sender, e)
            Case TipoDP.meardi
                Butt_meardi.Checked = True
                Butt_meardi_MouseHover(sender, e)
            Case TipoDP.medleg
                Butt_3020.Checked = True
                Butt_3020_MouseHover(sender, e)
            Case TipoDP.utente
                Butt_utente.Checked = True
                Butt_utente_MouseHover(sender, e)
        End Select
        txt_enerdpsh.Text = gs_erdpsh.ToString
        txt_enermeardi.Text = gs_ermeardi.ToString
    End Sub

    ''' <summary>
    ''' Copies only gs_pundp, gs_erdpsh and gs_ermeardi. The gs_dp_ values that DPutente edits are
    ''' not included, so Annulla does not undo them.
    ''' </summary>
    Private Sub backup_crea()
        bk_pundp = gs_pundp
        bk_erdpsh = gs_erdpsh
        bk_ermeardi = gs_ermeardi
    End Sub

    Private Sub backup_ripristina()
        gs_pundp = bk_pundp
        gs_erdpsh = bk_erdpsh
        gs_ermeardi = bk_ermeardi
    End Sub

    ''' <summary>
    ''' Parses txt_enerdpsh directly (the tes argument is not read) into gs_erdpsh. It first clears
    ''' any earlier message on the box. If parsing throws, gs_erdpsh keeps its old value and the
    ''' range check then tests that old value. Example: the text "150" is stored as 150 and then
    ''' flagged as out of range, yet the global still holds 150 until Conferma or Annulla.
    ''' </summary>
    Sub DatiAssegnaEnergiaDPSH(ByVal tes As String)
        Err.SetError(txt_enerdpsh, "")
        Try
            gs_erdpsh = Integer.Parse(txt_enerdpsh.Text)
        Catch ex As Exception
            Err.SetError(txt_enerdpsh, _
                         "Testo non adatto perchè: " + ex.Message)
        End Try
        ' This check runs even after a parse failure. With an old in-range value the parse message
        ' stays visible; with an out-of-range value the range message replaces it.
        If gs_erdpsh < 0 Or gs_erdpsh > 100 Then
            Err.SetError(txt_enerdpsh, "Sono ammessi valori compresi tra 0 e 100")
            Exit Sub
        End If
    End Sub

    Private Sub txt_enerdpsh_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_enerdpsh.LostFocus
        DatiAssegnaEnergiaDPSH(txt_enerdpsh.Text)
    End Sub

    ''' <summary>
    ''' Same pattern as DatiAssegnaEnergiaDPSH, applied to txt_enermeardi and gs_ermeardi, with the
    ''' same 0 to 100 range.
    ''' </summary>
    Sub DatiAssegnaEnergiaMeardi(ByVal tes As String)
        Err.SetError(txt_enermeardi, "")
        Try
            gs_ermeardi = Integer.Parse(txt_enermeardi.Text)
        Catch ex As Exception
            Err.SetError(txt_enermeardi, _
                         "Testo non adatto perchè: " + ex.Message)
        End Try
        If gs_ermeardi < 0 Or gs_ermeardi > 100 Then
            Err.SetError(txt_enermeardi, "Sono ammessi valori compresi tra 0 e 100")
            Exit Sub
        End If
    End Sub

    Private Sub txt_enermeardi_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_enermeardi.LostFocus
        DatiAssegnaEnergiaMeardi(txt_enermeardi.Text)
    End Sub

    ''' <summary>
    ''' Every hover handler writes a fixed spec sheet into tb_penetrometri with CR LF line breaks.
    ''' It paints its own button LightBlue and resets the other five to the system "Control" colour,
    ''' so exactly one button looks highlighted after each call.
    ''' </summary>
    Private Sub Butt_3020_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Butt_3020.MouseHover
        tb_penetrometri.Text = _
        "*** Medio leggero 30-20 o DL030 ***" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
        "Peso del meglio:    30 kg" + Chr(13) + Chr(10) + _
        "Caduta:                 20 cm" + Chr(13) + Chr(10) + _
        "Area di base:         10 cmq" + Chr(13) + Chr(10) + _
        "Diametro:               3,57 cm" + Chr(13) + Chr(10) + _
        "Lunghezza cilindro: 0,8 cm" + Chr(13) + Chr(10) + _
        "Altezza cono:         3,1 cm" + Chr(13) + Chr(10) + _
        "Massa aste:           2,4 kg/m" + Chr(13) + Chr(10) + _
        "Diametro aste:        2,0 cm"
        Butt_3020.BackColor = Color.LightBlue
        Butt_dph.BackColor = Color.FromName("Control")
        Butt_dpl.BackColor = Color.FromName("Control")
        Butt_dpsh.BackColor = Color.FromName("Control")
        Butt_meardi.BackColor = Color.FromName("Control")
        Butt_utente.BackColor = Color.FromName("Control")
    End Sub

    ''' <summary>
    ''' Same scheme, for the button that DPGen_Load pairs with TipoDP.dph.
    ''' </summary>
    Private Sub Butt_dph_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Butt_dph.MouseHover
        tb_penetrometri.Text = _
        "****************** DPH ******************" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
        "Peso del meglio:    50±0,5 kg" + Chr(13) + Chr(10) + _
        "Caduta:                 50±1,0 cm" + Chr(13) + Chr(10) + _
        "Massa:                  18 kg" + Chr(13) + Chr(10) + _
        "Area di base:         15 cmq" + Chr(13) + Chr(10) + _
        "Diametro:               4,37±0,03 cm" + Chr(13) + Chr(10) + _
        "Lunghezza cilindro: 4,37±0,1 cm" + Chr(13) + Chr(10) + _
        "Altezza cono:         2,19±0,01 cm" + Chr(13) + Chr(10) + _
        "Massa aste:           6 kg/m" + Chr(13) + Chr(10) + _
        "Diametro aste:        3,2 cm"
        Butt_dph.BackColor = Color.LightBlue
        Butt_3020.BackColor = Color.FromName("Control")
        Butt_dpl.BackColor = Color.FromName("Control")
        Butt_dpsh.BackColor = Color.FromName("Control")
        Butt_meardi.BackColor = Color.FromName("Control")
        Butt_utente.BackColor = Color.FromName("Control")
    End Sub

    ''' <summary>
    ''' Same scheme, for the button that DPGen_Load pairs with TipoDP.dpl.
    ''' </summary>
    Private Sub Butt_dpl_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Butt_dpl.MouseHover
        tb_penetrometri.Text = _
        "****************** DPL ******************" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
        "Peso del meglio:    10±0,1 kg" + Chr(13) + Chr(10) + _
        "Caduta:                 50±1,0 cm" + Chr(13) + Chr(10) + _
        "Massa:                  6 kg" + Chr(13) + Chr(10) + _
        "Area di base:         10 cmq" + Chr(13) + Chr(10) + _
        "Diametro:               3,57±0,03 cm" + Chr(13) + Chr(10) + _
        "Lunghezza cilindro: 3,57±0,1 cm" + Chr(13) + Chr(10) + _
        "Altezza cono:         1,79±0,01 cm" + Chr(13) + Chr(10) + _
        "Massa aste:           3 kg/m" + Chr(13) + Chr(10) + _
        "Diametro aste:        2,2 cm"
        Butt_dpl.BackColor = Color.LightBlue
        Butt_3020.BackColor = Color.FromName("Control")
        Butt_dph.BackColor = Color.FromName("Control")
        Butt_dpsh.BackColor = Color.FromName("Control")
        Butt_meardi.BackColor = Color.FromName("Control")
        Butt_utente.BackColor = Color.FromName("Control")
    End Sub

    ''' <summary>
    ''' Same scheme, for the button that DPGen_Load pairs with TipoDP.dpsh. Here the figures are
    ''' given as ranges rather than tolerances.
    ''' </summary>
    Private Sub Butt_dpsh_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Butt_dpsh.MouseHover
        tb_penetrometri.Text = _
        "***************** DPSH *****************" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
        "Peso del meglio:    63,5±0,5 kg" + Chr(13) + Chr(10) + _
        "Caduta:                 50÷75 cm" + Chr(13) + Chr(10) + _
        "Massa:                 18÷30 kg" + Chr(13) + Chr(10) + _
        "Area di base:         16÷20 cmq" + Chr(13) + Chr(10) + _
        "Diametro:              4,5÷5,05 cm" + Chr(13) + Chr(10) + _
        "Lunghezza cilindro: 5,1÷9 cm" + Chr(13) + Chr(10) + _
        "Altezza cono:         2,25÷2,53 cm" + Chr(13) + Chr(10) + _
        "Massa aste:           6÷8 kg/m" + Chr(13) + Chr(10) + _
        "Diametro aste:        3,2÷3,5 cm"
        Butt_dpsh.BackColor = Color.LightBlue
        Butt_3020.BackColor = Color.FromName("Control")
        Butt_dpl.BackColor = Color.FromName("Control")
        Butt_dph.BackColor = Color.FromName("Control")
        Butt_meardi.BackColor = Color.FromName("Control")
        Butt_utente.BackColor = Color.FromName("Control")
    End Sub

    ''' <summary>
    ''' Same scheme, for the button that DPGen_Load pairs with TipoDP.meardi.
    ''' </summary>
    Private Sub Butt_meardi_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Butt_meardi.MouseHover
        tb_penetrometri.Text = _
        "************* AGI - Meardi *************" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
        "Peso del meglio:    73 kg" + Chr(13) + Chr(10) + _
        "Caduta:                 75 cm" + Chr(13) + Chr(10) + _
        "Area di base:         2,027 cmq" + Chr(13) + Chr(10) + _
        "Diametro:               5,08 cm" + Chr(13) + Chr(10) + _
        "Lunghezza cilindro: 2,91 cm" + Chr(13) + Chr(10) + _
        "Altezza cono:         4,4 cm" + Chr(13) + Chr(10) + _
        "Massa aste:           4,6±0,5 kg/m" + Chr(13) + Chr(10) + _
        "Diametro aste:        3,7 cm"
        Butt_meardi.BackColor = Color.LightBlue
        Butt_3020.BackColor = Color.FromName("Control")
        Butt_dph.BackColor = Color.FromName("Control")
        Butt_dpsh.BackColor = Color.FromName("Control")
        Butt_dpl.BackColor = Color.FromName("Control")
        Butt_utente.BackColor = Color.FromName("Control")
    End Sub

    Private Sub Butt_utente_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Butt_utente.MouseHover
        ' The user-defined figures are shown only after gs_dp_utente_ok is set; otherwise the box
        ' gets a single space. Unlike the fixed sheets, this one adds a line for gs_dp_passo.
        ' DefinisciMaglioUt_Click builds the identical text after the DPutente dialog returns OK.
        If gs_dp_utente_ok Then
            tb_penetrometri.Text = _
            "************ " + gs_dp_nommag + " *************" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
            "Peso del meglio:    " & gs_dp_pesmag & " kg" + Chr(13) + Chr(10) + _
            "Caduta:                 " & gs_dp_caduta & " cm" + Chr(13) + Chr(10) + _
            "Area di base:         " & gs_dp_areaba & " cmq" + Chr(13) + Chr(10) + _
            "Diametro:               " & gs_dp_diaast & " cm" + Chr(13) + Chr(10) + _
            "Lunghezza cilindro: " & gs_dp_luncil & " cm" + Chr(13) + Chr(10) + _
            "Altezza cono:         " & gs_dp_altcon & " cm" + Chr(13) + Chr(10) + _
            "Massa aste:           " & gs_dp_masast & " kg/m" + Chr(13) + Chr(10) + _
            "Diametro aste:        " & gs_dp_diaast & " cm" + Chr(13) + Chr(10) + _
            "Passo di avanzam.: " & gs_dp_passo & " cm"
        Else
            tb_penetrometri.Text = " "
        End If
        Butt_utente.BackColor = Color.LightBlue
        Butt_meardi.BackColor = Color.FromName("Control")
        Butt_3020.BackColor = Color.FromName("Control")
        Butt_dph.BackColor = Color.FromName("Control")
        Butt_dpsh.BackColor = Color.FromName("Control")
        Butt_dpl.BackColor = Color.FromName("Control")
    End Sub

    ''' <summary>
    ''' Validates both boxes again, then stores the checked type. A parse failure only sets Errore
    ''' and lets the code continue, while an out-of-range value exits at once and leaves the form
    ''' open.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Conferma.Click
        'conferma tutto
        'gestione energia aste
        Err.SetError(txt_enerdpsh, "")
        ' Errore starts False. It is True only after a parse failure here, because each range
        ' failure leaves the method before Errore is read.
        Dim Errore As Boolean
        Try
            gs_erdpsh = Integer.Parse(txt_enerdpsh.Text)
        Catch ex As Exception
            Errore = True
            Err.SetError(txt_enerdpsh, _
                         "Testo non adatto perchè: " + ex.Message)
        End Try
        ' After a failed parse this tests the previous value. Example: the text "abc" with
        ' gs_erdpsh at 40 passes this check, so the code goes on with Errore True, stores the type
        ' but never closes the form.
        If gs_erdpsh < 0 Or gs_erdpsh > 100 Then
            Errore = True
            Err.SetError(txt_enerdpsh, "Sono ammessi valori compresi tra 0 e 100")
            Exit Sub
        End If
        'gestione energia aste meardi
        Err.SetError(txt_enermeardi, "")
        Try
            gs_ermeardi = Integer.Parse(txt_enermeardi.Text)
        Catch ex As Exception
            Errore = True
            Err.SetError(txt_enermeardi, _
                         "Testo non adatto perchè: " + ex.Message)
        End Try
        If gs_ermeardi < 0 Or gs_ermeardi > 100 Then
            Errore = True
            Err.SetError(txt_enermeardi, "Sono ammessi valori compresi tra 0 e 100")
            ' Unlike the DPSH branch, an out-of-range gs_ermeardi is reset to 60 before exiting,
            ' while the message on the box stays.
            gs_ermeardi = 60
            Exit Sub
        End If
        ' These blocks are separate Ifs, so each one that finds its button checked runs in turn.
        ' Me.Close does not end the method, so execution still reaches the final block.
        If Butt_dpl.Checked Then
            gs_pundp = TipoDP.dpl
            If Errore Then
            Else
                Me.Close()
            End If
        End If
        If Butt_dph.Checked Then
            gs_pundp = TipoDP.dph
            If Errore Then
            Else
                Me.Close()
            End If
        End If
        If Butt_dpsh.Checked Then
            gs_pundp = TipoDP.dpsh
            If Errore Then
            Else
                Me.Close()
            End If
        End If
        If Butt_meardi.Checked Then
            gs_pundp = TipoDP.meardi
            If Errore Then
            Else
                Me.Close()
            End If
        End If
        If Butt_3020.Checked Then
            gs_pundp = TipoDP.medleg
            If Errore Then
            Else
                Me.Close()
            End If
        End If
        ' When the user type is chosen but no figures have been defined, gs_pundp is already set
        ' to utente when the message appears. The form stays open, and Annulla can still restore
        ' the earlier type.
        If Butt_utente.Checked Then
            gs_pundp = TipoDP.utente
            If Not gs_dp_utente_ok Then
                MessageBox.Show("Non sono state definite le caratteristiche" & Chr(13) & Chr(10) & _
                                "del penetrometro utente.", _
                                "IS GeoStrati", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                Exit Sub
            Else
                Me.Close()
            End If

        End If
        ' When both boxes parsed, DialogResult becomes OK. This is what a caller that used
        ' ShowDialog sees; Annulla closes without setting it.
        If Errore Then
        Else
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub InfoMedLegg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoMedLegg.Click
        ' The dialog is placed at this form's left edge, with its top 50 pixels above this form's
        ' bottom. Example: a form at Y = 100 with Height = 400 puts the dialog at Y = 450.
        Dim infomdl As New DP_info_medlegg
        infomdl.StartPosition = FormStartPosition.Manual
        Dim appoggio As Point
        appoggio = Me.Location
        appoggio.Y = appoggio.Y - 50 + Me.Height
        infomdl.Location = appoggio
        infomdl.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        infomdl.Dispose()
    End Sub

    Private Sub DefinisciMaglioUt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefinisciMaglioUt.Click
        ' The user button is checked before the dialog opens, so it stays selected even if
        ' DPutente is cancelled.
        Butt_utente.Checked = True
        Dim defmagut As New DPutente
        defmagut.StartPosition = FormStartPosition.Manual
        Dim appoggio As Point
        appoggio = Me.Location
        appoggio.Y = appoggio.Y - 50 + Me.Height
        defmagut.Location = appoggio
        ' DPutente is expected to fill the gs_dp_ globals and return OK. Only then is the sheet
        ' rebuilt from those globals and the user button highlighted the same way as in
        ' Butt_utente_MouseHover.
        If defmagut.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            tb_penetrometri.Text = _
                "************ " + gs_dp_nommag + " *************" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                "Peso del meglio:    " & gs_dp_pesmag & " kg" + Chr(13) + Chr(10) + _
                "Caduta:                 " & gs_dp_caduta & " cm" + Chr(13) + Chr(10) + _
                "Area di base:         " & gs_dp_areaba & " cmq" + Chr(13) + Chr(10) + _
                "Diametro:               " & gs_dp_diaast & " cm" + Chr(13) + Chr(10) + _
                "Lunghezza cilindro: " & gs_dp_luncil & " cm" + Chr(13) + Chr(10) + _
                "Altezza cono:         " & gs_dp_altcon & " cm" + Chr(13) + Chr(10) + _
                "Massa aste:           " & gs_dp_masast & " kg/m" + Chr(13) + Chr(10) + _
                "Diametro aste:        " & gs_dp_diaast & " cm" + Chr(13) + Chr(10) + _
                "Passo di avanzam.: " & gs_dp_passo & " cm"
            Butt_utente.BackColor = Color.LightBlue
            Butt_meardi.BackColor = Color.FromName("Control")
            Butt_3020.BackColor = Color.FromName("Control")
            Butt_dph.BackColor = Color.FromName("Control")
            Butt_dpsh.BackColor = Color.FromName("Control")
            Butt_dpl.BackColor = Color.FromName("Control")

        End If
        defmagut.Dispose()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Writes the load-time copy back over values that the LostFocus handlers or a partial
        ' Conferma may already have stored, then closes without setting DialogResult.
        backup_ripristina()
        Me.Close()
    End Sub

    Public Sub New()


        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ScalaFontDpi(Me, 96)

    End Sub

    Private Sub bt_maunale1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_maunale1.Click
        ' Any exception from ApriManuale is caught here and turned into a message that points the
        ' user to the .pdf version instead.
        Try
            MideVan03.Module1.ApriManuale("", "[Rif.3]", "75")
        Catch ex As Exception
            MessageBox.Show("Errore nell'apertura puntuale del manuale, aprire la versione .pdf con l'apposito tasto.", _
                            g_dp.TitoloProg, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

    End Class

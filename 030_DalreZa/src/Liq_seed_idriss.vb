Public Class Liq_seed_idriss
    Private b_eventoff As Boolean 'variabile bool che mi serve per disabilitare momentaneamente gli eventi del form

    Private bk_liq_dfn As Double 'conterranno il backup dei dati nel caso desideri annullare le modifiche da questa maschera
    Private bk_liq_ag As Double
    Private bk_liq_zona As Zone
    Private bk_liq_uten As Boolean

    Private Sub Liq_seed_idriss_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the two TextChanged handlers check this flag; the radio button and zone list
        ' handlers still run while the form loads.
        b_eventoff = True   'prima di iniziare vado a disabilitare gli eventi di tutti gli elementi del form

        ' The backup is taken before any control is set, because setting the radio buttons and the
        ' zone list runs handlers that write the gs_liq_ variables.
        backup_crea()   'posso ora caricare i dati delle variabili nei vari controlli del form

        'DATI relaitvi al fattore che tiene in conto della granulometria
        txt_dnf.Text = gs_liq_dfn.ToString()

        'DATI relaitvi all'accelerazione al suolo
        'solo testo suggerito, non modificabile se non si è selezionato il suggerito
        txt_ag_suggerito.Enabled = False

        If gs_liq_uten Then 'se vero sono in caso Utente
            rb_utente.Checked = True
            rb_suggerito.Checked = False
            cb_zona.Enabled = False
            lb_zona.Visible = False
            txt_ag_utente.Text = gs_liq_ag.ToString()

        Else 'se vero sono in caso Suggerito
            rb_suggerito.Checked = True
            rb_utente.Checked = False
            cb_zona.Enabled = True
            lb_zona.Visible = True

            cb_zona.BeginUpdate()
            cb_zona.Items.Clear()
            cb_zona.Items.Add("Zona 1")
            cb_zona.Items.Add("Zona 2")
            cb_zona.Items.Add("Zona 3")
            cb_zona.Items.Add("Zona 4")
            ' gs_liq_zona is used directly as the list index, so zone value 0 selects "Zona 1"; a
            ' value outside 0 to 3 makes this assignment throw.
            cb_zona.SelectedIndex = gs_liq_zona
            cb_zona.EndUpdate()

            ' The suggested text is read from gs_liq_ag, so it is set only after CalcolaAg has
            ' run.
            CalcolaAg()
            txt_ag_suggerito.Text = gs_liq_ag.ToString()

        End If

        b_eventoff = False 'ora che ho finito reabilito gli eventi
    End Sub

    ''' <summary>
    ''' Must run before the form changes anything, since every valid edit is written to the gs_liq_
    ''' variables straight away.
    ''' </summary>
    Private Sub backup_crea() 'questa sub creerà un backup delle variabili che andrò a modificare nell'utilizzo di questa maschera, lo farà prima di iniziare quindi salverà le variabili cosi come sono attualmente
        bk_liq_dfn = gs_liq_dfn 'mi salvo i dati relativi al dfn
        bk_liq_ag = gs_liq_ag 'mi salvo i dati relativi all'ag
        bk_liq_zona = gs_liq_zona
        bk_liq_uten = gs_liq_uten
    End Sub

    ''' <summary>
    ''' Only the Annulla button calls this; closing with Conferma or the title bar keeps all changes
    ''' already written.
    ''' </summary>
    Private Sub backup_ripristina() 'annullo le modifiche effettuate e riporto le variabili al loro valore originale, lo faccio ricaricando i valori salvati nelle variabili di backup
        gs_liq_dfn = bk_liq_dfn
        gs_liq_ag = bk_liq_ag
        gs_liq_zona = bk_liq_zona
        gs_liq_uten = bk_liq_uten
    End Sub

    '_TextChanged: limita l'inserimento a un valore tra 0 e 5 e lo carica nella variabile
    Private Sub txt_dnf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_dnf.TextChanged
        If b_eventoff Then Exit Sub 'se b_eventoff è vero, esco dalla funzione
        Err_prov.SetError(txt_dnf, "")

        Dim d As Double
        Try
            ' Empty or non-numeric text throws here, so only the error is shown and gs_liq_dfn
            ' keeps its last valid value.
            d = Double.Parse(txt_dnf.Text)
        Catch ex As Exception
            Err_prov.SetError(txt_dnf, "Testo non adatto perchè:" & ex.Message) 'l'errore lo visualizzo come span rosso rotondo accanto alla casella che ha generato il problema, inserisco come messaggio il nome dell'eccezzione
            Exit Sub
        End Try
        ' Both limits are inclusive: 0 and 5 are accepted.
        If d < 0 Then 'solo se il testo è adatto posso verificare se il valore è minore del limite consentito (mi conviene anche metterlo leggermente maggiore della soglia minima)
            Err_prov.SetError(txt_dnf, "Valore non corretto, deve essere compreso tra 0 e 5.")
            Exit Sub
        End If

        If d > 5 Then 'in caso valore maggiore del massimo
            Err_prov.SetError(txt_dnf, "Valore troppo elevato, deve essere minore o uguale a 5.")
            Exit Sub
        End If

        gs_liq_dfn = d 'se sono arrivato sin qui il valore è compreso nel limite previsto quindi lo possio dichiarare valido e scrivere nella variabile
    End Sub

    '_Leave: se un textbox perde il fuoco, faccio riscrivere la variabile nel campo. :)
    Private Sub txt_dnf_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_dnf.Leave
        ' Puts back the last valid value, so invalid text never stays in the box after focus
        ' moves; the reset text goes through TextChanged again and is valid.
        txt_dnf.Text = gs_liq_dfn.ToString() 'se il testo non era valido e perde il fuoco rimetto il valore contentuo nella variabile
        Err_prov.SetError(txt_dnf, "")
    End Sub

    Private Sub rb_suggerito_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_suggerito.CheckedChanged
        If rb_suggerito.Checked Then
            gs_liq_uten = False

            'modifico la validità dei campi sottostanti
            txt_ag_utente.Enabled = False
            cb_zona.Enabled = True
            'aggiorno la casella delle zone
            cb_zona.BeginUpdate()
            cb_zona.Items.Clear()
            cb_zona.Items.Add("Zona 1")
            cb_zona.Items.Add("Zona 2")
            cb_zona.Items.Add("Zona 3")
            cb_zona.Items.Add("Zona 4")
            cb_zona.SelectedIndex = gs_liq_zona
            cb_zona.EndUpdate()

            lb_zona.Visible = True

            CalcolaAg()
            txt_ag_suggerito.Text = gs_liq_ag.ToString()
        End If
    End Sub

    Private Sub rb_utente_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_utente.CheckedChanged
        If rb_utente.Checked Then
            ' gs_liq_ag is left as it is until the user types a valid value.
            gs_liq_uten = True

            'modifico la validità dei campi sottostanti
            txt_ag_utente.Enabled = True
            cb_zona.Enabled = False

            lb_zona.Visible = False
        End If
    End Sub

    '_TextChanged: limita l'inserimento a un valore tra 0 e 0,35 e lo carica nella variabile
    Private Sub txt_ag_utente_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ag_utente.TextChanged
        If b_eventoff Then Exit Sub 'se b_eventoff è vero, esco dalla funzione
        Err_prov.SetError(txt_ag_utente, "")

        Dim d As Double
        Try
            d = Double.Parse(txt_ag_utente.Text)
        Catch ex As Exception
            Err_prov.SetError(txt_ag_utente, "Testo non adatto perchè:" & ex.Message) 'l'errore lo visualizzo come span rosso rotondo accanto alla casella che ha generato il problema, inserisco come messaggio il nome dell'eccezzione
            Exit Sub
        End Try
        If d < 0 Then 'solo se il testo è adatto posso verificare se il valore è minore del limite consentito (mi conviene anche metterlo leggermente maggiore della soglia minima)
            Err_prov.SetError(txt_ag_utente, "Valore non corretto, deve essere compreso tra 0,5 e 0,35")
            Exit Sub
        End If

        ' Values from 0 to 0.35 inclusive are accepted, for example 0.25 passes and 0.36 is
        ' rejected.
        If d > 0.35 Then 'in caso valore maggiore del massimo
            Err_prov.SetError(txt_ag_utente, "Valore troppo elevato, deve essere minore o uguale a 0,35.")
            Exit Sub
        End If

        gs_liq_ag = d 'se sono arrivato sin qui il valore è compreso nel limite previsto quindi lo possio dichiarare valido e scrivere nella variabile
    End Sub

    '_Leave: se un textbox perde il fuoco, faccio riscrivere la variabile nel campo. :)
    Private Sub txt_ag_utente_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ag_utente.Leave
        txt_ag_utente.Text = gs_liq_ag.ToString()
        Err_prov.SetError(txt_ag_utente, "")
    End Sub

    Private Sub cb_zona_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_zona.SelectedIndexChanged
        ' The zone is stored before CalcolaAg is called, and the suggested box is refreshed only
        ' after that call.
        gs_liq_zona = cb_zona.SelectedIndex

        'aggiorno i campi di testo dell'A/g
        CalcolaAg()
        txt_ag_suggerito.Text = gs_liq_ag.ToString()
    End Sub

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        'confermo le modifiche decise e chiudo finestra
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        backup_ripristina() 'ripristino le variabili a dei vecchi valori
        'chiudo finestra
        Me.Close()
    End Sub

    ''' <summary>
    ''' AutoScaleMode is None, so Windows Forms does not rescale this form by itself.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MideVan.WGui.ScalaFontDpi(Me, 96) 'vado a ricalcolare i dpi di visualizzazione della finestra
    End Sub
End Class

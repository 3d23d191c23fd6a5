' Dialog that edits fifteen gs_dp_* globals in place and lets the user either keep the changes or
' roll them back. On Load it copies those globals into the bk_dp_* fields, sets up the mode from
' gs_dp_coeff, and then AggiornaControlli writes the globals into the controls while b_eventoff is
' raised. Each edit handler validates its input and writes straight into its global, so the
' globals already change while the dialog is open. Annulla copies the snapshot back, while
' Conferma keeps the values and sets gs_dp_utente_ok. A DPsuggerimenti window can be opened
' alongside and is given a reference to this form.
Imports MideVan

Public Class DPutente
    '
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Declared WithEvents so its FormClosed is handled below. Nothing means no suggestion window
    ''' is open, and Button1_Click then creates one on demand.
    ''' </summary>
    Private WithEvents of_dpsugger As DPsuggerimenti
    'Evento (per evitare cicli infiniti)
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Snapshot of the edited globals, one field per global. backup_crea fills it at Load and only
    ''' backup_ripristina, called from Annulla, reads it.
    ''' </summary>
    Dim bk_dp_nommag As String
    Dim bk_dp_pesmag, bk_dp_caduta, bk_dp_massa, bk_dp_areaba, bk_dp_luncil As Double
    Dim bk_dp_altcon, bk_dp_masast, bk_dp_diaast, bk_dp_passo As Double
    Dim bk_dp_coeff As Integer
    Dim bk_dp_coef_ghiaie, bk_dp_coef_sabbie, bk_dp_coef_limarg As Double
    Dim bk_dp_coef_tutti As Double
    ''' <summary>
    ''' The snapshot must be taken before the Checked assignments below, because those assignments
    ''' run the radio handlers, which write gs_dp_coeff.
    ''' </summary>
    Private Sub DPutente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        Call backup_crea()
        '
        b_eventoff = True
        '
        If gs_dp_coeff = 0 Then
            '
            rb_coefficienti.Checked = True
            ' Each branch repeats the layout of the matching radio handler, so both places must
            ' change together. The radio handlers do not test b_eventoff, so they also run here
            ' and rewrite gs_dp_coeff with the value it already holds. A value outside 0–2 matches
            ' no branch and leaves the designer defaults. The num_massaaste unit set after this
            ' block is overwritten by AggiornaControlli at the end of Load.
            rb_energia.Checked = False
            GroupBox2.Enabled = True
            GroupBox3.Enabled = False
            pn_formule.BackColor = Drawing.Color.FromName("Control")
            rb_singolo.Checked = False
            GroupBox4.Enabled = False
            '
        ElseIf gs_dp_coeff = 1 Then
            '
            rb_coefficienti.Checked = False
            rb_energia.Checked = True
            GroupBox3.Enabled = True
            GroupBox2.Enabled = False
            pn_formule.BackColor = Drawing.Color.White
            rb_singolo.Checked = False
            GroupBox4.Enabled = False
            '
        ElseIf gs_dp_coeff = 2 Then
            '
            rb_singolo.Checked = True
            rb_coefficienti.Checked = False
            rb_energia.Checked = False
            GroupBox2.Enabled = False
            GroupBox3.Enabled = False
            GroupBox4.Enabled = True
            pn_formule.BackColor = Drawing.Color.FromName("Control")
            '
        End If
        '
        num_massaaste.NumIndiceUnita = 5

        '
        b_eventoff = False
        '
        Call AggiornaControlli()
        '
    End Sub
    ''' <summary>
    ''' Copies each edited global into its bk_ twin. backup_ripristina is the exact mirror, so any
    ''' new edited global needs a field and a line in both methods.
    ''' </summary>
    Private Sub backup_crea()
        '
        bk_dp_nommag = gs_dp_nommag
        bk_dp_pesmag = gs_dp_pesmag
        bk_dp_caduta = gs_dp_caduta
        bk_dp_massa = gs_dp_massa
        bk_dp_areaba = gs_dp_areaba
        bk_dp_luncil = gs_dp_luncil
        bk_dp_altcon = gs_dp_altcon
        bk_dp_masast = gs_dp_masast
        bk_dp_diaast = gs_dp_diaast
        bk_dp_passo = gs_dp_passo
        bk_dp_coeff = gs_dp_coeff
        bk_dp_coef_ghiaie = gs_dp_coef_ghiaie
        bk_dp_coef_sabbie = gs_dp_coef_sabbie
        bk_dp_coef_limarg = gs_dp_coef_limarg
        bk_dp_coef_tutti = gs_dp_coef_tutti
        '
    End Sub
    ''' <summary>
    ''' Restores the snapshot and undoes every edit made while the dialog was open, including the
    ''' mode held in gs_dp_coeff. gs_dp_utente_ok is not part of it.
    ''' </summary>
    Private Sub backup_ripristina()
        '
        gs_dp_nommag = bk_dp_nommag
        gs_dp_pesmag = bk_dp_pesmag
        gs_dp_caduta = bk_dp_caduta
        gs_dp_massa = bk_dp_massa
        gs_dp_areaba = bk_dp_areaba
        gs_dp_luncil = bk_dp_luncil
        gs_dp_altcon = bk_dp_altcon
        gs_dp_masast = bk_dp_masast
        gs_dp_diaast = bk_dp_diaast
        gs_dp_passo = bk_dp_passo
        gs_dp_coeff = bk_dp_coeff
        gs_dp_coef_ghiaie = bk_dp_coef_ghiaie
        gs_dp_coef_sabbie = bk_dp_coef_sabbie
        gs_dp_coef_limarg = bk_dp_coef_limarg
        gs_dp_coef_tutti = bk_dp_coef_tutti
    End Sub

    ''' <summary>
    ''' Rebuilds every control from the globals and clears every error marker. It runs at Load,
    ''' after each accepted numeric edit and when a text box loses focus, so half-typed invalid text
    ''' anywhere on the form is replaced by its last stored value. b_eventoff stops the name and
    ''' coefficient TextChanged handlers from re-validating these writes. The numeric handlers and
    ''' the radio handlers do not test the flag.
    ''' </summary>
    Public Sub AggiornaControlli()
        '
        b_eventoff = True
        '
        txt_nome.Text = gs_dp_nommag
        Err_prov.SetError(txt_nome, "")
        '
        num_pesomaglio.NumValore = gs_dp_pesmag
        Err_prov.SetError(num_pesomaglio, "")
        '
        num_caduta.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LungFondo)
        num_caduta.NumValore = gs_dp_caduta
        Err_prov.SetError(num_caduta, "")
        '
        num_massa.NumValore = gs_dp_massa
        Err_prov.SetError(num_massa, "")
        '
        num_area.NumIndiceUnita = UMis.UnitaSuperficie.CentimetroQuadro
        num_area.NumValore = gs_dp_areaba
        Err_prov.SetError(num_area, "")
        '
        num_passo.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LungFondo)
        num_passo.NumValore = gs_dp_passo
        Err_prov.SetError(num_passo, "")
        '
        num_lunghezza.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LungFondo)
        num_lunghezza.NumValore = gs_dp_luncil
        Err_prov.SetError(num_lunghezza, "")
        '
        num_altezza.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LungFondo)
        num_altezza.NumValore = gs_dp_altcon
        Err_prov.SetError(num_altezza, "")
        '
        num_massaaste.NumIndiceUnita = UMis.UnitaCaricoLineare.Chilogrammi_metro
        ' The global holds kg/m while the control is given the program's unit (index 0) and shows
        ' kg/m. The handler converts back the other way.
        num_massaaste.NumValore = UMis.ConvertiCaricoLineare(gs_dp_masast, UMis.UnitaCaricoLineare.Chilogrammi_metro, 0)
        Err_prov.SetError(num_massaaste, "")
        '
        num_diametro.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LungFondo)
        num_diametro.NumValore = gs_dp_diaast
        Err_prov.SetError(num_diametro, "")
        '
        txt_ghiaia.Text = gs_dp_coef_ghiaie.ToString
        Err_prov.SetError(txt_ghiaia, "")
        '
        txt_sabbia.Text = gs_dp_coef_sabbie.ToString
        Err_prov.SetError(txt_sabbia, "")
        '
        txt_arglim.Text = gs_dp_coef_limarg.ToString
        Err_prov.SetError(txt_arglim, "")
        '
        txt_tuttiter.Text = gs_dp_coef_tutti.ToString
        Err_prov.SetError(txt_tuttiter, "")
        '
        b_eventoff = False
        '
    End Sub

    ''' <summary>
    ''' Stores the name on every keystroke as long as the box is not empty. An emptied box only
    ''' shows the error, and gs_dp_nommag keeps the last non-empty name.
    ''' </summary>
    Private Sub txt_nome_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nome.TextChanged
        If b_eventoff Then Exit Sub
        '
        Err_prov.SetError(txt_nome, "")
        '
        Dim s_val As String
        ' The read is wrapped so that any exception becomes an error marker instead of escaping
        ' the event handler.
        Try
            '
            s_val = txt_nome.Text
            '
        Catch ex As Exception
            '
            Err_prov.SetError(txt_nome, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
            '
        End Try
        '
        If s_val.Length = 0 Then
            '
            Err_prov.SetError(txt_nome, "Inserire testo")
            Exit Sub
            '
        End If
        '
        gs_dp_nommag = s_val
        '
    End Sub

    ''' <summary>
    ''' Leaving the box rewrites it from gs_dp_nommag, so an emptied box gets the previous name back
    ''' with its marker cleared.
    ''' </summary>
    Private Sub txt_nome_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nome.Leave
        Call AggiornaControlli()
    End Sub
    ''' <summary>
    ''' ConsentiModifica is set and the global written only for a strictly positive value; zero or a
    ''' negative value leaves gs_dp_pesmag unchanged and flags the control. Every other numeric
    ''' handler below follows this same pattern for its own global.
    ''' </summary>
    Private Sub num_pesomaglio_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_pesomaglio.ISNumTextChanging
        '
        Err_prov.SetError(num_pesomaglio, "")
        '
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_dp_pesmag = e.ValoreNuovo
            ' This refresh redraws all the controls, not only this one, and clears every error
            ' marker on the form.
            Call AggiornaControlli()
        Else
            Err_prov.SetError(num_pesomaglio, "Valore non corretto")
        End If
    End Sub

    Private Sub num_caduta_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_caduta.ISNumTextChanging
        '
        Err_prov.SetError(num_caduta, "")
        '
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_dp_caduta = e.ValoreNuovo
            Call AggiornaControlli()
        Else
            Err_prov.SetError(num_caduta, "Valore non corretto")
        End If
    End Sub

    Private Sub num_massa_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_massa.ISNumTextChanging
        '
        Err_prov.SetError(num_massa, "")
        '
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_dp_massa = e.ValoreNuovo
            Call AggiornaControlli()
        Else
            Err_prov.SetError(num_massa, "Valore non corretto")
        End If
    End Sub

    Private Sub num_area_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_area.ISNumTextChanging
        '
        Err_prov.SetError(num_area, "")
        '
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_dp_areaba = e.ValoreNuovo
            Call AggiornaControlli()
        Else
            Err_prov.SetError(num_area, "Valore non corretto")
        End If
    End Sub

    Private Sub num_lunghezza_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_lunghezza.ISNumTextChanging
        '
        Err_prov.SetError(num_lunghezza, "")
        '
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_dp_luncil = e.ValoreNuovo
            Call AggiornaControlli()
        Else
            Err_prov.SetError(num_lunghezza, "Valore non corretto")
        End If
    End Sub

    Private Sub num_altezza_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_altezza.ISNumTextChanging
        '
        Err_prov.SetError(num_altezza, "")
        '
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_dp_altcon = e.ValoreNuovo
            Call AggiornaControlli()
        Else
            Err_prov.SetError(num_altezza, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Same positivity rule as the other numeric fields, but the value passes through the unit
    ''' conversion before it is stored.
    ''' </summary>
    Private Sub num_massaaste_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_massaaste.ISNumTextChanging
        '
        Err_prov.SetError(num_massaaste, "")
        '
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            ' This is the inverse of the conversion in AggiornaControlli: 6.3 kg/m typed is stored
            ' as 6.3 kg/m. Both directions must change together.
            gs_dp_masast = UMis.ConvertiCaricoLineare(e.ValoreNuovo, 0, UMis.UnitaCaricoLineare.Chilogrammi_metro)
            Call AggiornaControlli()
        Else
            Err_prov.SetError(num_massaaste, "Valore non corretto")
        End If
    End Sub

    Private Sub num_diametro_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_diametro.ISNumTextChanging
        '
        Err_prov.SetError(num_diametro, "")
        '
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_dp_diaast = e.ValoreNuovo
            Call AggiornaControlli()
        Else
            Err_prov.SetError(num_diametro, "Valore non corretto")
        End If
    End Sub

    Private Sub num_passo_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_passo.ISNumTextChanging
        '
        Err_prov.SetError(num_passo, "")
        '
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_dp_passo = e.ValoreNuovo
            Call AggiornaControlli()
        Else
            Err_prov.SetError(num_passo, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Mode 0. It acts only when the button becomes checked, so the unchecking event of the
    ''' previously selected button changes nothing.
    ''' </summary>
    Private Sub rb_coefficienti_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_coefficienti.CheckedChanged
        If rb_coefficienti.Checked = True Then
            gs_dp_coeff = 0
            rb_energia.Checked = False
            GroupBox2.Enabled = True
            GroupBox3.Enabled = False
            pn_formule.BackColor = Drawing.Color.FromName("Control")
            rb_singolo.Checked = False
            GroupBox4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Mode 1. pn_formule turns white only in this mode; the other two modes set it back to the
    ''' system Control colour.
    ''' </summary>
    Private Sub rb_energia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_energia.CheckedChanged
        If rb_energia.Checked = True Then
            gs_dp_coeff = 1
            GroupBox3.Enabled = True
            GroupBox2.Enabled = False
            pn_formule.BackColor = Drawing.Color.White
            rb_singolo.Checked = False
            GroupBox4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Mode 2 enables GroupBox4 alone and disables both of the other groups.
    ''' </summary>
    Private Sub rb_singolo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_singolo.CheckedChanged
        If rb_singolo.Checked = True Then
            gs_dp_coeff = 2
            rb_coefficienti.Checked = False
            rb_energia.Checked = False
            GroupBox2.Enabled = False
            GroupBox3.Enabled = False
            GroupBox4.Enabled = True
            pn_formule.BackColor = Drawing.Color.FromName("Control")
        End If
    End Sub

    ''' <summary>
    ''' Accepts values in (0, 100]. For example, 2.5 is stored, 0 gives "Valore non corretto", 150
    ''' gives "Valore elevato", and text that does not parse shows the parser's message. In every
    ''' rejected case gs_dp_coef_ghiaie keeps its previous value, and the sabbia, tuttiter and
    ''' arglim handlers apply the same rule to their own globals.
    ''' </summary>
    Private Sub txt_ghiaia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ghiaia.TextChanged
        If b_eventoff Then Exit Sub
        '
        Err_prov.SetError(txt_ghiaia, "")
        '
        Dim dbl_val As Double
        Try
            '
            dbl_val = Double.Parse(txt_ghiaia.Text)
            '
        Catch ex As Exception
            '
            Err_prov.SetError(txt_ghiaia, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
            '
        End Try
        '
        If dbl_val <= 0 Then
            '
            Err_prov.SetError(txt_ghiaia, "Valore non corretto")
            Exit Sub
            '
        End If
        '
        If dbl_val > 100 Then
            '
            Err_prov.SetError(txt_ghiaia, "Valore elevato")
            Exit Sub
            '
        End If
        '
        gs_dp_coef_ghiaie = dbl_val
        '
    End Sub

    ''' <summary>
    ''' Rewriting from the global on leaving discards any rejected text, so a typed "150" reverts to
    ''' the last accepted coefficient.
    ''' </summary>
    Private Sub txt_ghiaia_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ghiaia.Leave
        Call AggiornaControlli()
    End Sub

    ''' <summary>
    ''' Same (0, 100] check; only an accepted value reaches gs_dp_coef_sabbie.
    ''' </summary>
    Private Sub txt_sabbia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_sabbia.TextChanged
        If b_eventoff Then Exit Sub
        '
        Err_prov.SetError(txt_sabbia, "")
        '
        Dim dbl_val As Double
        Try
            '
            dbl_val = Double.Parse(txt_sabbia.Text)
            '
        Catch ex As Exception
            '
            Err_prov.SetError(txt_sabbia, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
            '
        End Try
        '
        If dbl_val <= 0 Then
            '
            Err_prov.SetError(txt_sabbia, "Valore non corretto")
            Exit Sub
            '
        End If
        '
        If dbl_val > 100 Then
            '
            Err_prov.SetError(txt_sabbia, "Valore elevato")
            Exit Sub
            '
        End If
        '
        gs_dp_coef_sabbie = dbl_val
        '
    End Sub

    Private Sub txt_sabbia_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_sabbia.Leave
        Call AggiornaControlli()
    End Sub
    ''' <summary>
    ''' Same (0, 100] check; only an accepted value reaches gs_dp_coef_tutti.
    ''' </summary>
    Private Sub txt_tuttiter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_tuttiter.TextChanged
        If b_eventoff Then Exit Sub
        '
        Err_prov.SetError(txt_tuttiter, "")
        '
        Dim dbl_val As Double
        Try
            '
            dbl_val = Double.Parse(txt_tuttiter.Text)
            '
        Catch ex As Exception
            '
            Err_prov.SetError(txt_tuttiter, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
            '
        End Try
        '
        If dbl_val <= 0 Then
            '
            Err_prov.SetError(txt_tuttiter, "Valore non corretto")
            Exit Sub
            '
        End If
        '
        If dbl_val > 100 Then
            '
            Err_prov.SetError(txt_tuttiter, "Valore elevato")
            Exit Sub
            '
        End If
        '
        gs_dp_coef_tutti = dbl_val
        '
    End Sub

    Private Sub txt_tuttiter_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_tuttiter.Leave
        Call AggiornaControlli()
    End Sub

    ''' <summary>
    ''' Same (0, 100] check; only an accepted value reaches gs_dp_coef_limarg.
    ''' </summary>
    Private Sub txt_arglim_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_arglim.TextChanged
        If b_eventoff Then Exit Sub
        '
        Err_prov.SetError(txt_arglim, "")
        '
        Dim dbl_val As Double
        Try
            '
            dbl_val = Double.Parse(txt_arglim.Text)
            '
        Catch ex As Exception
            '
            Err_prov.SetError(txt_arglim, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
            '
        End Try
        '
        If dbl_val <= 0 Then
            '
            Err_prov.SetError(txt_arglim, "Valore non corretto")
            Exit Sub
            '
        End If
        '
        If dbl_val > 100 Then
            '
            Err_prov.SetError(txt_arglim, "Valore elevato")
            Exit Sub
            '
        End If
        '
        gs_dp_coef_limarg = dbl_val
        '
    End Sub

    ''' <summary>
    ''' Rewrites the box from gs_dp_coef_limarg, discarding any rejected text.
    ''' </summary>
    Private Sub txt_arglim_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_arglim.Leave
        Call AggiornaControlli()
    End Sub
    ''' <summary>
    ''' Creates the suggestion window only when none is open, so repeated clicks show the same
    ''' instance again. The window receives this form through FormDPutente and becomes an owned
    ''' form. Both coordinates are overwritten, so it opens at screen position (100, 100) whatever
    ''' the position of this dialog. Show is modeless, so both windows stay usable.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If (of_dpsugger Is Nothing) Then
            of_dpsugger = New DPsuggerimenti()
            of_dpsugger.FormDPutente = Me
            Me.AddOwnedForm(of_dpsugger)
            Dim pointLocation As Point = Me.Location
            pointLocation.Y = 100
            pointLocation.X = 100
            of_dpsugger.Location = pointLocation
        End If
        of_dpsugger.Show()
    End Sub

    ''' <summary>
    ''' Removes ownership and the reference, so the next Button1 click builds a fresh window instead
    ''' of trying to show a closed one.
    ''' </summary>
    Private Sub of_dpsugger_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles of_dpsugger.FormClosed
        RemoveOwnedForm(of_dpsugger)
        of_dpsugger = Nothing
    End Sub

    ''' <summary>
    ''' Only confirmation sets gs_dp_utente_ok. The edited values are already in the globals, so
    ''' nothing else needs saving.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        gs_dp_utente_ok = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The globals were edited live, so cancelling must restore the snapshot taken at Load.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Call backup_ripristina()
        Me.Close()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first so that the controls exist before ScalaFontDpi is applied
    ''' to the form with 96 as its argument.
    ''' </summary>
    Public Sub New()
        'Aggiunta questa chiamata: se non viene fatto WForm1 non mostra controlli e testi
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione a seguire della chiamata a InitializeComponent
        MideVan.WGui.ScalaFontDpi(Me, 96)
        '
    End Sub

End Class

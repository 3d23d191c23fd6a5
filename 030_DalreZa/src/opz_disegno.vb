' Lets the user edit a set of shared drawing settings held in gs_ variables: seven lengths, eight
' colours, two visibility flags, the drawing scale and a choice between two option buttons. On
' load the current settings are copied into the bk_ fields, and then the scale list, buttons,
' check boxes and other controls are filled from them. Every handler writes its change straight
' into the matching gs_ variable, so edits take effect while the form is still open rather than on
' confirmation. Conferma closes with OK and keeps those values. Annulla first copies the bk_
' snapshot back over the settings, which undoes every edit made since load.
Imports MideVan

Public Class opz_disegno
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Snapshot of each gs_ setting this form can change, taken once at load and written back only
    ''' by Annulla; each bk_ field mirrors the gs_ variable with the same suffix and type.
    ''' </summary>
    Private bk_automat As Boolean
    Private bk_htesti As Double
    Private bk_hquote As Double
    Private bk_col_sab As Color
    Private bk_col_ghi As Color
    Private bk_col_arg As Color
    Private bk_col_roc As Color
    Private bk_scala_strat As Scala
    Private bk_spebord As Double
    Private bk_diagr_vis As Boolean
    Private bk_spediag As Double
    Private bk_col_u As Color
    Private bk_col_sv As Color
    Private bk_col_s1v As Color
    Private bk_hpress As Double
    Private bk_dati_vis As Boolean
    Private bk_spedati As Double
    Private bk_hdati As Double
    Private bk_col_dat As Color

    Private Sub opz_disegno_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The snapshot must come before the controls are filled, because setting SelectedIndex or
        ' Checked below raises change handlers that write into the gs_ settings.
        backup_crea()
        b_eventoff = True

        cb_scala.BeginUpdate()
        ' Item order is significant: the selected position is cast directly to Scala, so index 0
        ' is 1:1000, index 3 is 1:100 and index 6 is 1:10, and the Scala value must fall in that
        ' range to be selectable.
        cb_scala.Items.Add("1:1000")
        cb_scala.Items.Add("1:500")
        cb_scala.Items.Add("1:200")
        cb_scala.Items.Add("1:100")
        cb_scala.Items.Add("1:50")
        cb_scala.Items.Add("1:20")
        cb_scala.Items.Add("1:10")
        ' Assigning the index raises SelectedIndexChanged, which writes the same value back into
        ' gs_scala_strat, so the setting is unchanged by loading.
        cb_scala.SelectedIndex = gs_scala_strat
        cb_scala.EndUpdate()

        ' Each option handler acts only when its own button becomes checked, so checking one here
        ' sets gs_automat to the value it already had.
        If gs_automat = True Then
            rb_automatico.Checked = True
        Else
            rb_scritteuguali.Checked = True
        End If

        If gs_diagr_vis = True Then
            cb_diagramma.Checked = True
        Else
            cb_diagramma.Checked = False
        End If

        If gs_dati_vis = True Then
            cb_diadati.Checked = True
        Else
            cb_diadati.Checked = False
        End If

        b_eventoff = False
        ' Colours and lengths are filled last, through the same routine the length handlers use
        ' after each accepted edit.
        AggiornaControlli()

    End Sub

    ''' <summary>
    ''' Copies all 19 edited settings; Color is a structure, so each colour is stored as its own
    ''' value, independent of later changes to the gs_ variable.
    ''' </summary>
    Private Sub backup_crea()
        bk_automat = gs_automat
        bk_htesti = gs_htesti
        bk_hquote = gs_hquote
        bk_col_sab = gs_col_sab
        bk_col_ghi = gs_col_ghi
        bk_col_arg = gs_col_arg
        bk_col_roc = gs_col_roc
        bk_scala_strat = gs_scala_strat
        bk_spebord = gs_spebord
        bk_diagr_vis = gs_diagr_vis
        bk_spediag = gs_spediag
        bk_col_u = gs_col_u
        bk_col_sv = gs_col_sv
        bk_col_s1v = gs_col_s1v
        bk_hpress = gs_hpress
        bk_dati_vis = gs_dati_vis
        bk_spedati = gs_spedati
        bk_hdati = gs_hdati
        bk_col_dat = gs_col_dat


    End Sub

    ''' <summary>
    ''' Exact reverse of backup_crea; a setting added to one routine but not the other would either
    ''' not be saved or not be restored on cancel.
    ''' </summary>
    Private Sub backup_ripristina()
        gs_automat = bk_automat
        gs_htesti = bk_htesti
        gs_hquote = bk_hquote
        gs_col_sab = bk_col_sab
        gs_col_ghi = bk_col_ghi
        gs_col_arg = bk_col_arg
        gs_col_roc = bk_col_roc
        gs_scala_strat = bk_scala_strat
        gs_spebord = bk_spebord
        gs_diagr_vis = bk_diagr_vis
        gs_spediag = bk_spediag
        gs_col_u = bk_col_u
        gs_col_sv = bk_col_sv
        gs_col_s1v = bk_col_s1v
        gs_hpress = bk_hpress
        gs_dati_vis = bk_dati_vis
        gs_spedati = bk_spedati
        gs_hdati = bk_hdati
        gs_col_dat = bk_col_dat

    End Sub

    ''' <summary>
    ''' Copies the gs_ settings back onto the controls. Lengths are stored in millimetres of the
    ''' sheet and shown in centimetres, so 2.5 appears as 0.25. Every error mark is cleared,
    ''' including one left on a field other than the one just edited.
    ''' </summary>
    Public Sub AggiornaControlli()
        b_eventoff = True

        ' Each colour setting is shown only as the back colour of its panel, which is the same
        ' panel the matching colour button updates after the dialog.
        pan_colsabbie.BackColor = gs_col_sab
        pan_colargille.BackColor = gs_col_arg
        pan_colchiaie.BackColor = gs_col_ghi
        pan_colrocce.BackColor = gs_col_roc
        pan_colsv.BackColor = gs_col_sv
        pan_colpn.BackColor = gs_col_u
        pan_cols1v.BackColor = gs_col_s1v
        pan_coldati.BackColor = gs_col_dat
        num_hscritte.NumValore = UMis.ConvertiLunghezza(gs_htesti, UMis.UnitaLunghezza.millimetro, UMis.UnitaLunghezza.centimetro)
        Err_prov.SetError(num_hscritte, "")
        num_hquote.NumValore = UMis.ConvertiLunghezza(gs_hquote, UMis.UnitaLunghezza.millimetro, UMis.UnitaLunghezza.centimetro)
        Err_prov.SetError(num_hquote, "")
        num_spebordi.NumValore = UMis.ConvertiLunghezza(gs_spebord, UMis.UnitaLunghezza.millimetro, UMis.UnitaLunghezza.centimetro)
        Err_prov.SetError(num_spebordi, "")
        num_spediagramma.NumValore = UMis.ConvertiLunghezza(gs_spediag, UMis.UnitaLunghezza.millimetro, UMis.UnitaLunghezza.centimetro)
        Err_prov.SetError(num_spediagramma, "")
        num_hpressioni.NumValore = UMis.ConvertiLunghezza(gs_hpress, UMis.UnitaLunghezza.millimetro, UMis.UnitaLunghezza.centimetro)
        Err_prov.SetError(num_hpressioni, "")
        num_spedati.NumValore = UMis.ConvertiLunghezza(gs_spedati, UMis.UnitaLunghezza.millimetro, UMis.UnitaLunghezza.centimetro)
        Err_prov.SetError(num_spedati, "")
        num_hdati.NumValore = UMis.ConvertiLunghezza(gs_hdati, UMis.UnitaLunghezza.millimetro, UMis.UnitaLunghezza.centimetro)
        Err_prov.SetError(num_hdati, "")
        b_eventoff = False
    End Sub

    'STRATIGRAFIA
    'dimensioni automatiche
    Private Sub rb_automatico_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_automatico.CheckedChanged
        ' Ignoring the unchecked case keeps the button that loses its check from overwriting the
        ' value set by the one that gains it.
        If rb_automatico.Checked Then
            gs_automat = True
        End If
    End Sub

    'scritte di dimensione uguale
    Private Sub rb_scritteuguali_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_scritteuguali.CheckedChanged
        If rb_scritteuguali.Checked Then
            gs_automat = False
        End If
    End Sub

    ''' <summary>
    ''' Only values above zero are taken. Zero or a negative value leaves the setting as it was,
    ''' does not set ConsentiModifica, and marks the field with an error. An accepted value in
    ''' centimetres is stored in millimetres, e.g. 0.3 becomes 3.
    ''' </summary>
    Private Sub num_hscritte_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_hscritte.ISNumTextChanging
        Err_prov.SetError(num_hscritte, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_htesti = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.centimetro, UMis.UnitaLunghezza.millimetro)
            ' The fields are then refilled from the settings, so each one shows its stored value
            ' converted back to centimetres.
            AggiornaControlli()
        Else
            Err_prov.SetError(num_hscritte, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the text height field: only positive values are stored, converted from
    ''' centimetres to millimetres, e.g. 1.2 is kept as 12, while zero or less only marks the field.
    ''' </summary>
    Private Sub num_hquote_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_hquote.ISNumTextChanging
        Err_prov.SetError(num_hquote, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_hquote = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.centimetro, UMis.UnitaLunghezza.millimetro)
            AggiornaControlli()
        Else
            Err_prov.SetError(num_hquote, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Border spacing follows the same positive-only rule; on acceptance every numeric field is
    ''' refilled and all error marks are cleared.
    ''' </summary>
    Private Sub num_spebordi_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_spebordi.ISNumTextChanging
        Err_prov.SetError(num_spebordi, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_spebord = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.centimetro, UMis.UnitaLunghezza.millimetro)
            AggiornaControlli()
        Else
            Err_prov.SetError(num_spebordi, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Diagram spacing: a rejected value leaves gs_spediag as it was and keeps the error mark until
    ''' a valid value or a refill clears it.
    ''' </summary>
    Private Sub num_spediagramma_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_spediagramma.ISNumTextChanging
        Err_prov.SetError(num_spediagramma, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_spediag = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.centimetro, UMis.UnitaLunghezza.millimetro)
            AggiornaControlli()
        Else
            Err_prov.SetError(num_spediagramma, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Pressure text height: accepted values are stored in millimetres, so 0.5 typed here becomes
    ''' 5.
    ''' </summary>
    Private Sub num_hpressioni_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_hpressioni.ISNumTextChanging
        Err_prov.SetError(num_hpressioni, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_hpress = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.centimetro, UMis.UnitaLunghezza.millimetro)
            AggiornaControlli()
        Else
            Err_prov.SetError(num_hpressioni, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Height for the data diagram, stored in millimetres like the other lengths; 0 or a negative
    ''' entry is refused.
    ''' </summary>
    Private Sub num_hdati_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_hdati.ISNumTextChanging
        Err_prov.SetError(num_hdati, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_hdati = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.centimetro, UMis.UnitaLunghezza.millimetro)
            AggiornaControlli()
        Else
            Err_prov.SetError(num_hdati, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Spacing for the data diagram; accepted values trigger the shared refill, so every field then
    ''' shows its stored setting in centimetres again.
    ''' </summary>
    Private Sub num_spedati_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_spedati.ISNumTextChanging
        Err_prov.SetError(num_spedati, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gs_spedati = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.centimetro, UMis.UnitaLunghezza.millimetro)
            AggiornaControlli()
        Else
            Err_prov.SetError(num_spedati, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' The dialog opens on the current colour; only OK changes the setting and its panel, and
    ''' cancelling the dialog leaves both as they were.
    ''' </summary>
    Private Sub btn_colsabbie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_colsabbie.Click
        dlg_colore.Color = gs_col_sab
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gs_col_sab = dlg_colore.Color
            pan_colsabbie.BackColor = gs_col_sab
        End If
    End Sub

    ''' <summary>
    ''' Writes gs_col_ghi and shows it on pan_colchiaie, the panel AggiornaControlli also uses for
    ''' this colour.
    ''' </summary>
    Private Sub btn_colghiaie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_colghiaie.Click
        dlg_colore.Color = gs_col_ghi
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gs_col_ghi = dlg_colore.Color
            pan_colchiaie.BackColor = gs_col_ghi
        End If
    End Sub

    ''' <summary>
    ''' Same dialog pattern for gs_col_arg, shown on pan_colargille.
    ''' </summary>
    Private Sub btn_colargille_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_colargille.Click
        dlg_colore.Color = gs_col_arg
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gs_col_arg = dlg_colore.Color
            pan_colargille.BackColor = gs_col_arg
        End If
    End Sub

    ''' <summary>
    ''' Same dialog pattern for gs_col_roc, shown on pan_colrocce.
    ''' </summary>
    Private Sub btn_colrocce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_colrocce.Click
        dlg_colore.Color = gs_col_roc
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gs_col_roc = dlg_colore.Color
            pan_colrocce.BackColor = gs_col_roc
        End If
    End Sub

    'DIAGRAMMATENSIONI
    'visibilità
    Private Sub cb_diagramma_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_diagramma.CheckedChanged
        ' The flag follows the check box directly, with no later confirmation step; the load
        ' routine's assignment raises this only if the state actually changes.
        If cb_diagramma.Checked Then
            gs_diagr_vis = True
        Else
            gs_diagr_vis = False
        End If
    End Sub

    'DIAGRAMMADATI
    'visibilità
    Private Sub cb_diadati_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_diadati.CheckedChanged
        ' Mirrors the check box into gs_dati_vis in both directions, so unchecking hides the data
        ' diagram setting immediately.
        If cb_diadati.Checked Then
            gs_dati_vis = True
        Else
            gs_dati_vis = False
        End If
    End Sub
    'colori
    Private Sub btn_colsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_colsv.Click
        ' The one shared dlg_colore is preset with the setting being edited before each use, so a
        ' colour picked for another button does not carry over.
        dlg_colore.Color = gs_col_sv
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gs_col_sv = dlg_colore.Color
            pan_colsv.BackColor = gs_col_sv
        End If
    End Sub

    ''' <summary>
    ''' Same dialog pattern for gs_col_s1v, shown on pan_cols1v.
    ''' </summary>
    Private Sub btn_cols1v_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cols1v.Click
        dlg_colore.Color = gs_col_s1v
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gs_col_s1v = dlg_colore.Color
            pan_cols1v.BackColor = gs_col_s1v
        End If
    End Sub

    ''' <summary>
    ''' Writes gs_col_u and shows it on pan_colpn, matching AggiornaControlli.
    ''' </summary>
    Private Sub btn_colpn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_colpn.Click
        dlg_colore.Color = gs_col_u
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gs_col_u = dlg_colore.Color
            pan_colpn.BackColor = gs_col_u
        End If
    End Sub

    ''' <summary>
    ''' Same dialog pattern for gs_col_dat, shown on pan_coldati.
    ''' </summary>
    Private Sub btn_coldati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_coldati.Click
        dlg_colore.Color = gs_col_dat
        If dlg_colore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gs_col_dat = dlg_colore.Color
            pan_coldati.BackColor = gs_col_dat
        End If
    End Sub


    'COMUNI
    'scala disegno
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_scala.SelectedIndexChanged
        ' The index is cast without mapping, so it depends on the item order added at load
        ' matching the Scala values.
        gs_scala_strat = CType(cb_scala.SelectedIndex, Scala)
    End Sub
    'bottone conferma
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' No copying is needed here: the gs_ settings already hold every accepted edit, and the
        ' snapshot is simply discarded with the form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    'bottone annulla
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Restoring before closing means the caller reads the settings exactly as they were when
        ' the form loaded, including the scale and both visibility flags.
        backup_ripristina()
        Me.Close()
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Runs after InitializeComponent so the controls passed with the form already exist.
        WGui.ScalaFontDpi(Me, 96)
    End Sub
End Class

''' <summary>
''' Dati generali del piano di manutenzione (i campi dg_* di Modulo1_pdm): per ciascuno il testo
''' e la casella che lo fa comparire nella sezione "Dati generali". Le modifiche passano ai campi
''' soltanto con Conferma.
''' </summary>
Public Class DatiGenerali

    Private Sub DatiGenerali_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tb_descprg.Text = dg_descprg
        cb_descprg.Checked = dg_descprg_ok
        tb_commit.Text = dg_commit
        cb_commit.Checked = dg_commit_ok
        tb_locsito.Text = dg_locsito
        cb_locsito.Checked = dg_locsito_ok
        tb_proget.Text = dg_proget
        cb_proget.Checked = dg_proget_ok
        tb_dirlav.Text = dg_dirlav
        cb_dirlav.Checked = dg_dirlav_ok
        tb_impresa.Text = dg_impresa
        cb_impresa.Checked = dg_impresa_ok
        tb_note.Text = dg_note
        cb_note.Checked = dg_note_ok
    End Sub

    Private Sub btn_conf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_conf.Click
        dg_descprg = tb_descprg.Text
        dg_descprg_ok = cb_descprg.Checked
        dg_commit = tb_commit.Text
        dg_commit_ok = cb_commit.Checked
        dg_locsito = tb_locsito.Text
        dg_locsito_ok = cb_locsito.Checked
        dg_proget = tb_proget.Text
        dg_proget_ok = cb_proget.Checked
        dg_dirlav = tb_dirlav.Text
        dg_dirlav_ok = cb_dirlav.Checked
        dg_impresa = tb_impresa.Text
        dg_impresa_ok = cb_impresa.Checked
        dg_note = tb_note.Text
        dg_note_ok = cb_note.Checked
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_annulla.Click
        Me.Close()
    End Sub

    Public Sub New()

        ' Chiamata richiesta da progettazione Windows Form.
        InitializeComponent()

        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

End Class

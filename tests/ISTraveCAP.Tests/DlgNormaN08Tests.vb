Imports Xunit

Public Class DlgNormaN08Tests

    Private Shared Function ApriDialogo() As DlgNormaN08
        ' A new DatabaseTrave goes into the shared g_db before the dialog is built, so each test
        ' starts from default data. Show followed by DoEvents lets the load handlers run before
        ' any control is read.
        ModuloNormativaN08.g_db = New DatabaseTrave
        Dim dlg As New DlgNormaN08
        dlg.Show()
        Application.DoEvents()
        Return dlg
    End Function

    <Fact>
    Public Sub ClasseEGammaCModificate_OKLeCopiaNeiDatiInUso()
        Dim dlg As DlgNormaN08 = ApriDialogo()
        Assert.Equal("C40/50", dlg.c_clstra_classe.Text)

        dlg.c_clstra_classe.SelectedIndex = 10
        ' Edits go to index 1 of the nr2_N08_* arrays, while index 0 keeps the values in use until
        ' OK copies them over, as the checks after the OK click and after Cancel show.
        Assert.Equal(10, g_db.nr2_N08_ClT_Classe(1))
        Assert.Equal("600", dlg.c_clstra_rck.Text)
        dlg.c_clstra_gc.Text = "1.6"
        dlg.TbKeyDown(dlg.c_clstra_gc, New KeyEventArgs(Keys.Enter))
        Assert.Equal(1.6, g_db.nr2_N08_ClT_Gammac(1))
        ' 0.83·600·0.85/1.6 = 264.5625, which rounds to 264.56. CStr formats with the current
        ' culture on both sides, so the texts match whatever the decimal separator is.
        Assert.Equal(CStr(Math.Round(0.83 * 600 * 0.85 / 1.6, 2)), dlg.c_clstra_fcd.Text)
        ' un valore non ammesso e' scartato e il pannello torna al dato
        dlg.c_clstra_gc.Text = "0"
        dlg.TbKeyDown(dlg.c_clstra_gc, New KeyEventArgs(Keys.Enter))
        Assert.Equal(1.6, g_db.nr2_N08_ClT_Gammac(1))
        Assert.Equal("1.6", dlg.c_clstra_gc.Text)
        ' Before OK, the class in use still holds its starting index 8.
        Assert.Equal(8, g_db.nr2_N08_ClT_Classe(0))

        dlg.c_bt_ok.PerformClick()
        Assert.Equal(DialogResult.OK, dlg.DialogResult)
        Assert.Equal(10, g_db.nr2_N08_ClT_Classe(0))
        Assert.Equal(1.6, g_db.nr2_N08_ClT_Gammac(0))
    End Sub

    <Fact>
    Public Sub Annulla_DatiInUsoInvariati()
        Dim dlg As DlgNormaN08 = ApriDialogo()
        dlg.c_ambiente.SelectedIndex = 2
        Assert.Equal(TipoAmbiente_N08.Molto_Aggressive, g_db.nr2_N08_ambiente(1))
        ' in ambiente molto aggressivo la trazione frequente e' limitata a fctm / 1.2
        Assert.Equal(CStr(Math.Round(nr3_N08_clT_stff_(-1, 1), 2)), dlg.c_cls_fesFreqTraz_Sc.Text)
        dlg.c_bt_canc.PerformClick()
        Assert.Equal(DialogResult.Cancel, dlg.DialogResult)
        ' Cancel leaves index 0 at Ordinarie even though index 1 was changed to Molto_Aggressive.
        Assert.Equal(TipoAmbiente_N08.Ordinarie, g_db.nr2_N08_ambiente(0))
    End Sub

End Class

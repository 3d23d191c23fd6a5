Imports p_calsez.materialiCA08_funzioniedati
Imports Xunit

''' <summary>
''' Each test assigns a fresh Module1.dt first, because the panel works on that shared module state.
''' </summary>
Public Class FinMatTests

    ' il pannello su un form, come lo ospita un programma
    Private Shared Function ApriPannello(ByRef pannello As finMat) As Form
        ' Hosts the panel on a shown form and handles pending messages so its controls are ready
        ' before the caller reads them; the panel comes back through ByRef.
        Dim f As New Form
        pannello = New finMat
        f.Controls.Add(pannello)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub ClasseModificataESalvata_RilettaDaMateriali08()
        Module1.dt = New materiali08_dati
        ' Temporary job file that OK writes to; the test deletes it at the end.
        Module1.nomefileL = IO.Path.GetTempFileName()
        Module1.primaRigaSF = "materiali del lavoro"
        Dim p As finMat = Nothing
        Dim f As Form = ApriPannello(p)
        Assert.Equal("C28/35", p.classe_c.Text)
        Assert.True(p.fck_c.ReadOnly)

        ' la classe "Altra" si scrive; Invio conferma il valore
        p.classe_c.SelectedIndex = 16
        ' Index 16 unlocks fck_c, which is read-only for the default class.
        Assert.False(p.fck_c.ReadOnly)
        p.fck_c.Text = "320"
        ' Calling TbKeyDown with Enter commits the value as a real key press would.
        p.TbKeyDown(p.fck_c, New KeyEventArgs(Keys.Enter))
        p.Ecu_c.Text = "0.3"
        p.TbKeyDown(p.Ecu_c, New KeyEventArgs(Keys.Enter))
        ' Expected fcd is 320 × 0.85 / 1.5 ≈ 181.333, formatted by TestoArr_ itself so the check
        ' does not depend on number formatting.
        Assert.Equal(p.TestoArr_(320 * 0.85 / 1.5, 3), p.fcd_c.Text)

        p.SalvaLav_c.Checked = True
        p.SalvaCus_c.Checked = False
        p.ok_c.PerformClick()
        Assert.Equal(1, Module1.accettato)
        Assert.False(f.Visible)

        Dim letto As New materiali08_dati
        Dim r As Integer
        m84_LeggiFile(letto, Module1.nomefileL, r)
        Assert.Equal(1, r)
        Assert.Equal("materiali del lavoro", IO.File.ReadAllLines(Module1.nomefileL)(0))
        Assert.Equal(16, letto.m81_puncla)
        Assert.Equal(320, letto.m82_fck_())
        ' The typed 0.3 is expected back as 0.003, a hundredth of what was entered.
        Assert.Equal(0.003, letto.m82_ecu_(), 9)
        IO.File.Delete(Module1.nomefileL)
    End Sub

    <Fact>
    Public Sub CopiaAcciaioEAnnulla_AcciaioModificabileConIValoriDelTipo()
        Module1.dt = New materiali08_dati
        Dim p As finMat = Nothing
        Dim f As Form = ApriPannello(p)
        ' Copying the first type is expected to switch dt to type 2 ("Altro"), keep the
        ' description and k factor, and make k editable.
        p.TipoAcciaio_c.SelectedIndex = 0
        p.copiaAcc_c.PerformClick()
        Assert.Equal(2, Module1.dt.m81_TipAcc)
        Assert.Equal("Altro", p.TipoAcciaio_c.Text)
        Assert.Equal("B450A", p.DescrAcc_c.Text)
        Assert.Equal(1.05, Module1.dt.m81_AccK(2))
        Assert.False(p.kacc_c.ReadOnly)
        p.annulla_c.PerformClick()
        Assert.Equal(0, Module1.accettato)
        Assert.False(f.Visible)
    End Sub

End Class

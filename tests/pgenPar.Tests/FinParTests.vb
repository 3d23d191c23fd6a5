Imports p_genPar
Imports Xunit

Public Class FinParTests

    <Fact>
    Public Sub ValoreModificatoNelPannello_SalvatoERiletto()
        Dim r As Integer
        ' gp2_dt is shared module state, so it is cleared and rebuilt: one top menu, one submenu,
        ' a double at item 0 and a string at item 1.
        gp3_AnnullaDatabase(gp2_dt)
        gp3_inserisciMen0(gp2_dt, 0, "Generale", r)
        gp3_inserisciMen1(gp2_dt, 0, 0, "Bulloni e saldature", "Bulloni", r)
        gp3_InserisciDouble(gp2_dt, 0, 0, 0, 1.25, "Coefficiente gamma M2", r, 1, 2.0, 1, 1.0)
        gp3_InserisciStringa(gp2_dt, 0, 0, 1, "S275", "Acciaio", r)
        gp2_nomefilPar = IO.Path.GetTempFileName()

        Using f As New Form, p As New finPar
            f.Controls.Add(p)
            f.Show()
            ' r comes back as 1 once the controls for menu 0, submenu 0 are built; c_valore00 and
            ' c_valore01 show items 0 and 1.
            p.costruisciTutto(0, 0, r)
            Assert.Equal(1, r)
            Assert.Equal("1.25", p.c_valore00.Text)

            Dim buono As Integer
            p.c_valore00.Text = "3"
            ' A refused value leaves buono at 0 and the stored double unchanged.
            p.valoreDaTextBoxSeBuono(0, 1, buono)
            Assert.Equal(0, buono)
            Assert.Equal(1.25, gp2_dt.VuteD(0))

            p.c_valore00.Text = "1.5"
            p.valoreDaTextBoxSeBuono(0, 1, buono)
            p.c_valore01.Text = "S355"
            p.valoreDaTextBoxSeBuono(1, 1, buono)
            p.salva_c.Checked = True
            ' With salva_c ticked, accepting writes gp2_dt to gp2_nomefilPar; the file is then
            ' read into a separate, cleared database to check the round trip.
            p.accetta_c.PerformClick()
        End Using

        Dim letto As New parametri_database
        gp3_AnnullaDatabase(letto)
        gp3_leggidati(letto, gp2_nomefilPar, r)
        Assert.Equal(1, r)
        Assert.Equal(1.5, letto.VuteD(0))
        Assert.Equal("S355", letto.VuteS(1))
        IO.File.Delete(gp2_nomefilPar)
    End Sub

    <Fact>
    Public Sub InteroOltreIlCampoDegliInteri_RifiutatoSenzaEccezione()
        Dim r As Integer
        gp3_AnnullaDatabase(gp2_dt)
        gp3_inserisciMen0(gp2_dt, 0, "Generale", r)
        gp3_inserisciMen1(gp2_dt, 0, 0, "Bulloni e saldature", "Bulloni", r)
        gp3_InserisciIntero(gp2_dt, 0, 0, 0, 4, "Numero di bulloni", 0, r, 1, 10)

        Using f As New Form, p As New finPar
            f.Controls.Add(p)
            f.Show()
            p.costruisciTutto(0, 0, r)
            Dim buono As Integer
            ' Eleven digits exceed the Integer range, so the text must be refused rather than
            ' throw, leaving the stored 4 in place.
            p.c_valore00.Text = "99999999999"
            p.valoreDaTextBoxSeBuono(0, 1, buono)
            Assert.Equal(0, buono)
            Assert.Equal(4, gp2_dt.VuteI(0))
        End Using
    End Sub

End Class

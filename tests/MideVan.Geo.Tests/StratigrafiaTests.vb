Imports MideVan
Imports Xunit

''' <summary>
''' Editor della stratigrafia su una finestra, come lo usa un programma: si aggiunge uno strato,
''' si abilita e si scrive il peso di volume, la relazione riporta i dati.
''' </summary>
Public Class StratigrafiaTests

    <Fact>
    Public Sub EditorStratigrafia_AggiuntaStratoEPesoDiVolume()
        Dim st As New CtlStratigrafia()
        st.StrAggiungi()
        st.StrAggiungi()
        Using f As New Form, c As New CtrCtlStratigrafia
            f.Size = New Size(1000, 700)
            c.Dock = DockStyle.Fill
            f.Controls.Add(c)
            Dim cambi As Integer
            AddHandler c.ISDatoCambiato, Sub(s, e) cambi += 1
            c.CtlDati = st
            f.Show()
            Application.DoEvents()
            Assert.Equal(2, c.c_str.GriNumRig)

            c.c_str_agg.PerformClick()
            Application.DoEvents()
            Assert.Equal(3, st.StrNumero)
            Assert.Equal(2, c.c_str.GriSelRig)

            c.c_tab.SelectedTab = c.c_tab0
            c.c_tabter.SelectedTab = c.c_tabter3
            c.c_stra_gdter_def.Checked = True
            Assert.True(st(2).GdDef)
            Dim t As TextBox = c.c_stra_gdter.Controls.OfType(Of TextBox)().Single()
            t.Focus()
            Application.DoEvents()
            t.Text = "21.5"
            c.c_stra_nom.Focus()
            Application.DoEvents()
            Assert.Equal(21.5, st(2).Gd)
            Assert.Equal(2, cambi)

            Dim nf As String = System.IO.Path.GetTempFileName()
            c.CreaRelazioneStratigrafia(False).Esegui(New RelScrittoreTxt(nf))
            Dim testo As String = System.IO.File.ReadAllText(nf)
            System.IO.File.Delete(nf)
            Assert.Contains("3 strati", testo)
            Assert.Contains("gd=21" & (1.5).ToString("F1").Substring(1, 1) & "5", testo)
        End Using
    End Sub

    ' Stratigrafia piana: ImpostaZ0 mette i tetti degli strati uno sotto l'altro (0, -300, -600) e
    ' la falda inserita sopra quella da -700 a -1000 la sposta in basso con il suo piezometro.
    <Fact>
    Public Sub StratigrafiaPiana_QuoteStratiEFaldaInserita()
        Dim s As New GeoStrPiana2d()
        s.StrAggiungi(300.0)
        s.StrAggiungi(300.0)
        s.ImpostaZ0(0.0)
        Assert.Equal(-300.0, s.StrZ0(1))
        Assert.Equal(-600.0, s.StrZ0(2))
        Assert.Equal(-900.0, s.StrZ1(2))
        Assert.Equal(0, s.Controlla())
        ' Il controllo del terreno conta gli errori: un peso di volume secco negativo ne dà uno.
        Assert.Equal(0, s(0).Terra.Controlla())
        s(0).Terra.Gd = -1.0
        Assert.Equal(1, s(0).Terra.Controlla())
        s.FalInserisci(0)
        Assert.Equal(-1000.0, s.Falda(1).z0)
        Assert.Equal(-1000.0, s.Falda(1).zp)
    End Sub

End Class

Imports MideVan

' Dati del programma come li crea Main, e i gesti dell'utente sui controlli.
Friend Module Comuni

    ' Versione dimostrativa, come la avvia Main senza chiave.
    Friend Sub AvviaDemo()
        g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Demo, "IS GeoRocce", "gr", "grc", "16", _
                                    {MideVan03.Chiave.IndiceModulo.CalroRia}, "0001", Nothing, Nothing, Nothing, Nothing)
        ResetTutto()
    End Sub

    ' Le finestre aperte dietro la verifica della chiave, come con una chiave valida, con le cartelle
    ' dei dati in una cartella temporanea.
    Friend Sub AvviaConChiave()
        g_dp = New EstDatiProgramma("|diroot=" & IO.Path.Combine(IO.Path.GetTempPath(), "calroria_test") & "|", Est.LivelloProtezione.Nessuna, _
                                    "IS GeoRocce", "gr", "grc", "16", {MideVan03.Chiave.IndiceModulo.CalroRia}, "0001", Nothing, Nothing, Nothing, Nothing)
        g_dp.AvvioProgramma()
        ResetTutto()
    End Sub

    ' Scrive un testo nella casella di un CtrNumero e sposta il fuoco, come fa l'utente.
    Friend Sub Scrivi(ByVal n As CtrNumero, ByVal altro As Control, ByVal testo As String)
        Dim t As TextBox = n.Controls.OfType(Of TextBox)().Single()
        t.Focus()
        Application.DoEvents()
        t.Text = testo
        altro.Focus()
        Application.DoEvents()
    End Sub

    ' Avvia un comando del menu e, finché non torna, passa a risposta la finestra aperta per ultima
    ' (le finestre modali che il comando apre).
    Friend Sub Rispondi(ByVal comando As ToolStripMenuItem, ByVal risposta As Action(Of Form))
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub() risposta(Application.OpenForms.Cast(Of Form)().Last(Function(m) m.Visible))
            t.Start()
            comando.PerformClick()
        End Using
    End Sub

    ' Testo della relazione scritta come file di testo.
    Friend Function Testo(ByVal rel As RelRelazione) As String
        Dim nf As String = IO.Path.GetTempFileName()
        rel.Esegui(New RelScrittoreTxt(nf))
        Testo = IO.File.ReadAllText(nf)
        IO.File.Delete(nf)
    End Function

End Module

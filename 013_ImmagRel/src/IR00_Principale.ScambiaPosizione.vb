Partial Public Class IR00_Principale

    ''' <summary>
    ''' Scambia l'immagine punimm con la precedente (su = 1) o con la seguente (su = 0): i file
    ''' prendono il nome della nuova posizione passando per il nome temporaneo, data e campi
    ''' seguono l'immagine, l'elenco e' riscritto e l'immagine resta selezionata. ritorno e' 0 se un
    ''' file non si puo' rinominare o l'elenco non si puo' scrivere.
    ''' </summary>
    Public Sub scambia_posizone(ByVal punimm As Integer, ByVal su As Integer, ByRef ritorno As Integer)

        Dim altra, indicecampo As Integer

        ritorno = 1
        If su = 1 Then altra = punimm - 1 Else altra = punimm + 1
        If punimm < 0 Or altra < 0 Or altra > IR02_Module1.out_numeroimmagini - 1 Then Exit Sub

        Call VarBan.VarieBanali.RinominaFile(nomefileimmaginecompleto_(punimm), nomefileimmag_temp_completo_(), ritorno, 1)
        If ritorno = 0 Then Exit Sub
        Call VarBan.VarieBanali.RinominaFile(nomefileimmaginecompleto_(altra), nomefileimmaginecompleto_(punimm), ritorno, 1)
        If ritorno = 0 Then Exit Sub
        Call VarBan.VarieBanali.RinominaFile(nomefileimmag_temp_completo_(), nomefileimmaginecompleto_(altra), ritorno, 1)
        If ritorno = 0 Then Exit Sub

        VarBan.VarieBanali.scambio(IR02_Module1.out_datasalvataggio(punimm), IR02_Module1.out_datasalvataggio(altra))
        For indicecampo = 0 To IR02_Module1.inp_numerocampi - 1
            VarBan.VarieBanali.scambio(IR02_Module1.out_datocampo(punimm, indicecampo), IR02_Module1.out_datocampo(altra, indicecampo))
        Next

        Call scrivi_dati_out(ritorno)
        If ritorno = 0 Then Exit Sub

        Call aggiorna_pannello_nomifile(altra)
        Call aggiorna_pannello_campi()
        Call carica_immagine()

    End Sub

End Class

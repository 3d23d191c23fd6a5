''' <summary>
''' Classificazione dei terreni da prova penetrometrica statica con punta meccanica secondo il
''' grafico di Schmertmann (1978): resistenza alla punta qc (scala logaritmica) contro rapporto
''' delle resistenze FR = 100 fs / qc. qc e fs in kg/cm², come sul grafico.
''' </summary>
Public Class GeoClaSchmertmann78

    ''' <summary>
    ''' Zone del grafico. Più nomi indicano la stessa zona.
    ''' </summary>
    Public Enum Litologia
        NonIdentificata = 0
        Argilla_inorganica_non_sensitiva_non_fessurata_molto_tenera = 1
        ArgillaInorganicaMoltoTenera = 1
        ArgInorganicaMolTenero = 1
        Argilla_inorganica_non_sensitiva_non_fessurata_tenera = 2
        ArgillaInorganicaTenera = 2
        ArgInorganicaTenero = 2
        Argilla_inorganica_non_sensitiva_non_fessurata_media = 3
        ArgillaInorganicaMedia = 3
        ArgInorganicaMedio = 3
        Argilla_inorganica_non_sensitiva_non_fessurata_compatta = 4
        ArgillaInorganicaCompatta = 4
        ArgInorganicaCompatto = 4
        Argilla_inorganica_non_sensitiva_non_fessurata_molto_compatta = 5
        ArgillaInorganicaMoltoCompatta = 5
        ArgInorganicaMolCompatto = 5
        Argille_organiche_e_terreni_misti = 6
        ArgillaOrganicaETerreniOrganici = 6
        ArgOrganicheEdAltriTerreni = 6
        Argille_sabbiose_e_limose = 7
        ArgillaSabbiosaELimosa = 7
        ArgSabbiosoLimoso = 7
        Limi_e_sabbie = 8
        LimiOSabbie = 8
        LimeEdArgille = 8
        Sabbie_argillose_e_limi = 9
        SabbieArgillosaELimosa = 9
        SabbieArgillosELimi = 9
        Sabbia_sciolta = 10
        SabbiaSciolta = 10
        Sabbia = 11
        Sabbia_densa_o_cementata = 12
        SabbiaDensaOCementata = 12
        Sabbie_fossilifere_rocce_carbonatiche = 13
        SabbieFossiliferaERocce = 13
        SabbieFossilRocce = 13
    End Enum

    ''' <summary>
    ''' Zona del grafico del punto (qc, fs). Il grafico va da qc = 2 a 1000 kg/cm² e da FR = 0 a
    ''' 7 %: fuori, e per qc o fs negativi, il punto non è identificato.
    ''' </summary>
    Public Function Identifica(ByVal qc As Double, ByVal fs As Double) As Litologia
        If qc < 2 Or qc > 1000 Or fs < 0 Then Return Litologia.NonIdentificata
        Dim fr As Double = 100.0 * fs / qc
        If fr > 7 Then Return Litologia.NonIdentificata
        ' Sabbie: rapporto fino all'1 %, suddivise per resistenza alla punta.
        If fr <= 1 Then
            If fr <= 0.5 And qc >= 50 Then Return Litologia.Sabbie_fossilifere_rocce_carbonatiche
            If qc >= 200 Then Return Litologia.Sabbia_densa_o_cementata
            If qc >= 40 Then Return Litologia.Sabbia
            Return Litologia.Sabbia_sciolta
        End If
        If fr <= 1.5 Then Return Litologia.Limi_e_sabbie
        If fr <= 2.2 Then Return Litologia.Sabbie_argillose_e_limi
        If fr <= 3.5 Then Return Litologia.Argille_sabbiose_e_limose
        ' Rapporti alti con punta debole: argille organiche e terreni misti.
        If fr >= 5 And qc < 6 Then Return Litologia.Argille_organiche_e_terreni_misti
        ' Argille inorganiche, per consistenza.
        If qc < 5 Then Return Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_molto_tenera
        If qc < 10 Then Return Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_tenera
        If qc < 20 Then Return Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_media
        If qc < 40 Then Return Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_compatta
        Return Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_molto_compatta
    End Function

End Class

''' <summary>
''' Classificazione dei terreni da prova penetrometrica statica con punta elettrica secondo il
''' grafico di Douglas e Olsen (1981): resistenza alla punta qc (scala logaritmica) contro
''' rapporto delle resistenze FR = 100 fs / qc. qc e fs in kg/cm², come sul grafico.
''' </summary>
Public Class GeoClaDouglasOlsen81

    ''' <summary>
    ''' Zone del grafico. Più nomi indicano la stessa zona.
    ''' </summary>
    Public Enum Litologia
        NonIdentificata = 0
        Non_Identificata = 0
        TerreniNonCoesiviAGranaGrossaSecondoSandellerViggiani = 1
        TerrNonCoesGranaGrossa = 1
        TerrNonCoesGranaGr = 1
        SM_e_SP = 2
        SMeSP = 2
        SM_e_SP_o_ML = 3
        SMeSPoML = 3
        CM_e_SP_o_ML = 3
        CL_e_CH_o_ML = 4
        CLeCHoML = 4
        CL_e_CH = 5
        CLeCH = 5
        Sabbie_metastabili = 6
        SabbiaMetastabile = 6
        SabbieMetastabili = 6
        ArgillaSensitiva = 7
        ArgilleSensitive = 7
        TerreniMisti_SensitiviAEvoluzione_Consolidati_o_Cementati = 8
        TerreniMistiSensitivi = 8
        TerreniMIsti = 8
        TerreniAGranaFineCoesiviNormalmenteConsolidati = 9
        TerrAGranaFCoesENo = 9
        TerreniAGranaFine = 10
    End Enum

    ''' <summary>
    ''' Zona del grafico del punto (qc, fs). Il grafico va da qc = 1 a 1000 kg/cm² e da FR = 0 a
    ''' 6 %: fuori, e per qc o fs negativi, il punto non è identificato.
    ''' </summary>
    Public Function Identifica(ByVal qc As Double, ByVal fs As Double) As Litologia
        If qc < 1 Or qc > 1000 Or fs < 0 Then Return Litologia.NonIdentificata
        Dim fr As Double = 100.0 * fs / qc
        If fr > 6 Then Return Litologia.NonIdentificata
        ' Rapporti bassi: dalle argille sensitive (punta debole) alle sabbie grosse.
        If fr <= 1 Then
            If qc < 15 Then Return Litologia.ArgillaSensitiva
            If qc < 40 Then Return Litologia.Sabbie_metastabili
            If qc < 150 Then Return Litologia.SM_e_SP
            Return Litologia.TerreniNonCoesiviAGranaGrossaSecondoSandellerViggiani
        End If
        If fr <= 2 Then
            If qc < 10 Then Return Litologia.TerreniMisti_SensitiviAEvoluzione_Consolidati_o_Cementati
            Return Litologia.SM_e_SP_o_ML
        End If
        If fr <= 3.5 Then Return Litologia.CL_e_CH_o_ML
        ' Rapporti alti: terreni a grana fine, coesivi normalmente consolidati a punta debole.
        If qc < 8 Then Return Litologia.TerreniAGranaFineCoesiviNormalmenteConsolidati
        If fr > 5 Then Return Litologia.TerreniAGranaFine
        Return Litologia.CL_e_CH
    End Function

End Class

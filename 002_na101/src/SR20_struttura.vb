''' <summary>
''' Trasporto delle sollecitazioni dal sistema 1 al sistema 0 (completa la classe di 034, compilata
''' anche qui).
''' </summary>
Partial Public Class SR20_struttura

    ''' <summary>
    ''' Forze e momenti dati nel sistema 1 e applicati nella sua origine: ritornano in forze0 e momen0
    ''' le stesse azioni ridotte all'origine del sistema 0 e scritte nei suoi assi,
    ''' F0 = R' F1 e M0 = R' (M1 + (O1 - Xo1) x F1).
    ''' </summary>
    Public Sub SR32_forzeR1(ByVal forze1() As Double, ByVal momen1() As Double, ByVal forze0() As Double, ByVal momen0() As Double)
        Dim braccio(2), momrid(2) As Double
        Dim i As Integer

        For i = 0 To 2
            braccio(i) = -SR31_Xo1(i)
        Next i
        momrid(0) = momen1(0) + braccio(1) * forze1(2) - braccio(2) * forze1(1)
        momrid(1) = momen1(1) + braccio(2) * forze1(0) - braccio(0) * forze1(2)
        momrid(2) = momen1(2) + braccio(0) * forze1(1) - braccio(1) * forze1(0)
        For i = 0 To 2
            forze0(i) = SR31_R(0, i) * forze1(0) + SR31_R(1, i) * forze1(1) + SR31_R(2, i) * forze1(2)
            momen0(i) = SR31_R(0, i) * momrid(0) + SR31_R(1, i) * momrid(1) + SR31_R(2, i) * momrid(2)
        Next i

    End Sub

End Class

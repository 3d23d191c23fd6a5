''' <summary>
''' Verifiche del cemento armato secondo il D.M. 9 gennaio 1996 (stati limite, con i carichi e
''' le combinazioni del D.M. 16 gennaio 1996).
''' Unità: forze in daN, lunghezze in cm, tensioni in daN/cm².
''' </summary>
Public Module NorDM16gen96

    ''' <summary>
    ''' Resistenza a taglio di un elemento senza armature trasversali (4.2.2.2):
    ''' VRd1 = 0,25·fctd·r·(1 + 50·ρl)·bw·d·δ, con fctd = 0,7·0,27·Rck^(2/3)/γc, r = 1,6 - d ≥ 1
    ''' (d in m), ρl = Asl/(bw·d) ≤ 0,02; δ vale 1 senza sforzo normale di trazione.
    ''' </summary>
    Public Function SluTagNoArmVrd(ByVal rck As Double, ByVal gammac As Double, ByVal asl As Double, _
                                   ByVal bw As Double, ByVal d As Double, ByVal delta As Double) As Double
        If bw <= 0 OrElse d <= 0 OrElse gammac <= 0 Then Return 0
        ' Le formule valgono in N/mm²: tensioni in daN/cm² / 10.
        Dim fctd As Double = 0.7 * 0.27 * Math.Pow(rck / 10, 2.0 / 3.0) / gammac * 10
        Dim r As Double = Math.Max(1.6 - d / 100, 1)
        Dim rho As Double = Math.Min(asl / (bw * d), 0.02)
        Return 0.25 * fctd * r * (1 + 50 * rho) * bw * d * delta
    End Function

End Module

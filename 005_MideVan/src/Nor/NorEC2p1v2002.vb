''' <summary>
''' Eurocodice 2, parte 1-1 (progettazione delle strutture di calcestruzzo).
''' Unità: forze in daN, lunghezze in cm, tensioni in daN/cm², angoli in gradi.
''' </summary>
Public Module NorEC2p1v2002

    ''' <summary>
    ''' Area massima efficace delle armature a taglio per unità di lunghezza [cm²/cm] di ognuno
    ''' degli nb bracci (6.2.3, (6.12)): Asw,max·fywd/(bw·s) ≤ 0,5·αcw·ν1·fcd/sinα, con
    ''' ν1 = 0,6·(1 - fck/250) (fck in N/mm²) e αcw dalla tensione media di compressione σcp.
    ''' </summary>
    Public Function TagArmAswMax(ByVal fck As Double, ByVal gammac As Double, ByVal fyk As Double, ByVal gammas As Double, _
                                 ByVal nb As Double, ByVal bw As Double, ByVal alfa As Double, ByVal sigmacp As Double) As Double
        If gammac <= 0 OrElse gammas <= 0 OrElse fyk <= 0 OrElse nb <= 0 Then Return 0
        Dim fcd As Double = fck / gammac
        Dim fywd As Double = fyk / gammas
        Dim nu1 As Double = 0.6 * (1 - fck / 10 / 250)
        Dim alfacw As Double
        Dim scp As Double = Math.Abs(sigmacp)
        If scp <= 0 Then
            alfacw = 1
        ElseIf scp <= 0.25 * fcd Then
            alfacw = 1 + scp / fcd
        ElseIf scp <= 0.5 * fcd Then
            alfacw = 1.25
        Else
            alfacw = 2.5 * (1 - scp / fcd)
        End If
        Dim a As Double = alfa * Math.PI / 180
        Return 0.5 * alfacw * nu1 * fcd * bw / (fywd * Math.Sin(a)) / nb
    End Function

End Module

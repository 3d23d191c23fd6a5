''' <summary>
''' EN 1992-1-1 (Eurocodice 2, 2010): classi del calcestruzzo, resistenze a trazione e verifiche a
''' taglio allo stato limite ultimo (6.2). Unità: forze in daN, lunghezze in cm, tensioni in
''' daN/cm², angoli in gradi.
''' </summary>
Public Module NorEC2p1v2010

    ''' <summary>Classi di resistenza del calcestruzzo (tab. 3.1), fck/fck,cube.</summary>
    Public Enum ClasseCLS
        C12_15 = 1
        C16_20 = 2
        C20_25 = 3
        C25_30 = 4
        C30_37 = 5
        C35_45 = 6
        C40_50 = 7
        C45_55 = 8
        C50_60 = 9
        C55_67 = 10
        C60_75 = 11
        C70_85 = 12
        C80_95 = 13
        C90_105 = 14
    End Enum

    Private ReadOnly FCK_CLS() As Integer = {0, 12, 16, 20, 25, 30, 35, 40, 45, 50, 55, 60, 70, 80, 90}
    Private ReadOnly FCUBE_CLS() As Integer = {0, 15, 20, 25, 30, 37, 45, 50, 55, 60, 67, 75, 85, 95, 105}

    ''' <summary>Nome della classe, per esempio "C25/30".</summary>
    Public Function ClsNome(ByVal c As ClasseCLS) As String
        Return "C" & FCK_CLS(c).ToString & "/" & FCUBE_CLS(c).ToString
    End Function

    ''' <summary>Resistenza caratteristica cilindrica fck [daN/cm²].</summary>
    Public Function ClsFck(ByVal c As ClasseCLS) As Double
        Return 10.0 * FCK_CLS(c)
    End Function

    ''' <summary>Resistenza media a trazione fctm (tab. 3.1) da fck [daN/cm²].</summary>
    Public Function ClsFctm(ByVal fck As Double) As Double
        Dim f As Double = fck / 10.0
        If f <= 50 Then Return 10.0 * 0.3 * Math.Pow(f, 2.0 / 3.0)
        Return 10.0 * 2.12 * Math.Log(1 + (f + 8) / 10.0)
    End Function

    ''' <summary>Resistenza caratteristica a trazione (frattile 5%): 0,7 fctm.</summary>
    Public Function ClsFctk05(ByVal fck As Double) As Double
        Return 0.7 * ClsFctm(fck)
    End Function

    ''' <summary>Resistenza di progetto a trazione: αct fctk / γc (3.16).</summary>
    Public Function ClsFctd(ByVal fctk As Double, ByVal gammac As Double, ByVal alfact As Double) As Double
        Return alfact * fctk / gammac
    End Function

    ''' <summary>
    ''' Taglio resistente senza armature a taglio (6.2.2): VRd,c = [CRd,c k (100 ρ1 fck)^(1/3) +
    ''' 0,15 σcp] bw d ≥ (vmin + 0,15 σcp) bw d, con CRd,c = 0,18/γc, k = 1 + √(200/d) ≤ 2 (d in
    ''' mm), ρ1 = Asl/(bw d) ≤ 0,02, vmin = 0,035 k^(3/2) fck^(1/2).
    ''' </summary>
    Public Function SluTagNoArmVrdc(ByVal fck As Double, ByVal gammac As Double, ByVal asl As Double, _
                                    ByVal bw As Double, ByVal d As Double, ByVal sigmacp As Double) As Double
        If bw <= 0 OrElse d <= 0 Then Return 0
        Dim fckm As Double = fck / 10, scpm As Double = sigmacp / 10
        Dim k As Double = Math.Min(1 + Math.Sqrt(200 / (d * 10)), 2)
        Dim rho As Double = Math.Min(asl / (bw * d), 0.02)
        Dim vmin As Double = 0.035 * Math.Pow(k, 1.5) * Math.Sqrt(fckm)
        Dim v As Double = 0.18 / gammac * k * Math.Pow(100 * rho * fckm, 1.0 / 3.0) + 0.15 * scpm
        Return Math.Max(v, vmin + 0.15 * scpm) * 10 * bw * d
    End Function

    ''' <summary>Taglio resistente delle armature (6.13): VRd,s = Asw/s z fywd (cotθ + cotα) sinα, z = 0,9 d.</summary>
    Public Function SluTagArmVrds(ByVal fck As Double, ByVal gammac As Double, ByVal fyk As Double, ByVal gammas As Double, _
                                  ByVal asw As Double, ByVal s As Double, ByVal bw As Double, ByVal d As Double, _
                                  ByVal alfa As Double, ByVal teta As Double, ByVal sigmacp As Double) As Double
        If s <= 0 Then Return 0
        Dim a As Double = alfa * Math.PI / 180, t As Double = teta * Math.PI / 180
        Return asw / s * 0.9 * d * fyk / gammas * (1 / Math.Tan(t) + 1 / Math.Tan(a)) * Math.Sin(a)
    End Function

    ''' <summary>
    ''' Taglio resistente delle bielle compresse (6.14): VRd,max = αcw bw z ν1 fcd (cotθ + cotα) /
    ''' (1 + cot²θ), ν1 = 0,6 (1 - fck/250) con fck in MPa, αcw secondo σcp.
    ''' </summary>
    Public Function SluTagArmVrdmax(ByVal fck As Double, ByVal gammac As Double, ByVal fyk As Double, ByVal gammas As Double, _
                                    ByVal asw As Double, ByVal s As Double, ByVal bw As Double, ByVal d As Double, _
                                    ByVal alfa As Double, ByVal teta As Double, ByVal sigmacp As Double) As Double
        Dim fcd As Double = fck / gammac
        Dim nu1 As Double = 0.6 * (1 - fck / 10 / 250)
        Dim acw As Double
        If sigmacp <= 0 Then
            acw = 1
        ElseIf sigmacp <= 0.25 * fcd Then
            acw = 1 + sigmacp / fcd
        ElseIf sigmacp <= 0.5 * fcd Then
            acw = 1.25
        Else
            acw = Math.Max(2.5 * (1 - sigmacp / fcd), 0)
        End If
        Dim cta As Double = 1 / Math.Tan(alfa * Math.PI / 180), ctt As Double = 1 / Math.Tan(teta * Math.PI / 180)
        Return acw * bw * 0.9 * d * nu1 * fcd * (ctt + cta) / (1 + ctt * ctt)
    End Function

    ''' <summary>
    ''' Taglio resistente con l'inclinazione delle bielle scelta tra 1 ≤ cotθ ≤ 2,5 (6.2.3) per
    ''' rendere massimo min(VRd,s; VRd,max); restituisce anche θ, VRd,s e VRd,max.
    ''' </summary>
    Public Function SluTagArmVrd(ByVal fck As Double, ByVal gammac As Double, ByVal fyk As Double, ByVal gammas As Double, _
                                 ByVal asw As Double, ByVal s As Double, ByVal bw As Double, ByVal d As Double, _
                                 ByVal alfa As Double, ByVal sigmacp As Double, _
                                 ByRef teta As Double, ByRef vrds As Double, ByRef vrdmax As Double) As Double
        Dim migliore As Double = -1
        For i As Integer = 0 To 150
            Dim c As Double = 1 + 1.5 * i / 150
            Dim t As Double = Math.Atan(1 / c) * 180 / Math.PI
            Dim vs As Double = SluTagArmVrds(fck, gammac, fyk, gammas, asw, s, bw, d, alfa, t, sigmacp)
            Dim vm As Double = SluTagArmVrdmax(fck, gammac, fyk, gammas, asw, s, bw, d, alfa, t, sigmacp)
            If Math.Min(vs, vm) > migliore Then
                migliore = Math.Min(vs, vm) : teta = t : vrds = vs : vrdmax = vm
            End If
        Next
        Return migliore
    End Function

    ''' <summary>
    ''' Taglio resistente all'interfaccia tra getti (6.2.5): vRdi = c fctd + μ σn + ρ fyd (μ sinα +
    ''' cosα) ≤ 0,5 ν fcd, con σn ≥ 0 di compressione (σn &lt; 0 annulla il termine).
    ''' </summary>
    Public Function SluTagClsIntVrdi(ByVal c As Double, ByVal mu As Double, ByVal fctd As Double, ByVal fcd As Double, ByVal fyd As Double, _
                                     ByVal sigman As Double, ByVal rho As Double, ByVal alfa As Double, ByVal nu As Double) As Double
        Dim a As Double = alfa * Math.PI / 180
        Dim v As Double = c * fctd + mu * Math.Max(sigman, 0) + rho * fyd * (mu * Math.Sin(a) + Math.Cos(a))
        Return Math.Min(v, 0.5 * nu * fcd)
    End Function

End Module

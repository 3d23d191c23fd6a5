''' <summary>
''' EN 1998-5 (Eurocodice 8 parte 5, 2004): coefficienti sismici dei muri di sostegno (7.3.2.2)
''' e dei pendii (4.1.3.3); accelerazioni in m/s².
''' </summary>
Public Module NorEC8p5v2004

    Private Const G_ACC As Double = 9.81

    ''' <summary>kh = α S / r, α = ag / g.</summary>
    Public Function CoefficienteKhMuri(ByVal s As Double, ByVal ag As Double, ByVal r As Double) As Double
        If r <= 0 Then r = 1
        Return ag / G_ACC * s / r
    End Function

    ''' <summary>kv = 0,5 kh se avg/ag &gt; 0,6, altrimenti 0,33 kh.</summary>
    Public Function CoefficienteKvMuri(ByVal ag As Double, ByVal avg As Double, ByVal kh As Double) As Double
        If ag > 0 AndAlso avg / ag > 0.6 Then Return 0.5 * kh
        Return 0.33 * kh
    End Function

    ''' <summary>kh dei pendii: 0,5 α S ST.</summary>
    Public Function CoefficienteKhPendii(ByVal s As Double, ByVal st As Double, ByVal ag As Double) As Double
        Return 0.5 * ag / G_ACC * s * st
    End Function

    ''' <summary>kv dei pendii: 0,5 kh se avg/ag &gt; 0,6, altrimenti 0,33 kh.</summary>
    Public Function CoefficienteKvPendii(ByVal ag As Double, ByVal avg As Double, ByVal kh As Double) As Double
        Return CoefficienteKvMuri(ag, avg, kh)
    End Function

End Module

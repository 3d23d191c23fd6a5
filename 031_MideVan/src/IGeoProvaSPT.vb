Public Interface IGeoProvaSPT

    Property N1(ByVal i As Integer) As Double
    Property N2(ByVal i As Integer) As Double
    Property N3(ByVal i As Integer) As Double
    ''' <summary>
    ''' Results come back through the ByRef i0 and i1 together with the Boolean return.
    ''' </summary>
    Function TrovaIntervallo(ByVal z As Double, ByRef i0 As Integer, ByRef i1 As Integer) As Boolean

End Interface

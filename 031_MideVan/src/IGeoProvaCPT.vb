Public Interface IGeoProvaCPT

    ''' <summary>
    ''' Qc, Fs, U1, U2 and U3 are indexed by reading, with i shared across all of them.
    ''' </summary>
    Property Qc(ByVal i As Integer) As Double
    Property Fs(ByVal i As Integer) As Double
    Property U1(ByVal i As Integer) As Double
    Property U2(ByVal i As Integer) As Double
    Property U3(ByVal i As Integer) As Double


    ''' <summary>
    ''' Results come back through the ByRef i0 and i1 together with the Boolean return.
    ''' </summary>
    Function TrovaIntervallo(ByVal z As Double, ByRef i0 As Integer, ByRef i1 As Integer) As Boolean

End Interface

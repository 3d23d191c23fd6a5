''' <summary>
''' Indexed Ndp readings, plus TrovaIntervallo returning bracketing indices through ByRef i0 and i1.
''' </summary>
Public Interface IGeoProvaDP

    Property Ndp(ByVal i As Integer) As Double
    Function TrovaIntervallo(ByVal z As Double, ByRef i0 As Integer, ByRef i1 As Integer) As Boolean


End Interface

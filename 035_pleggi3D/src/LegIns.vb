''' <summary>
''' Reads the instability data of the members (file instabil.str), indexed by m3d_punins: a record
''' holds the coefficients betaX, betaY, betaZ and the free lengths lunasX, lunasY, lunasZ (-1 for
''' the length of the whole beam or column line, -2 for the member's own length).
''' </summary>
Public Class LegIns
    Public nroins As Integer
    Public betaX() As Double
    Public betaY() As Double
    Public betaZ() As Double
    Public lunasX() As Double
    Public lunasY() As Double
    Public lunasZ() As Double

    Public Sub New()
        Dimensiona(0)
    End Sub

    Private Sub Dimensiona(ByVal nro As Integer)
        ReDim betaX(nro - 1)
        ReDim betaY(nro - 1)
        ReDim betaZ(nro - 1)
        ReDim lunasX(nro - 1)
        ReDim lunasY(nro - 1)
        ReDim lunasZ(nro - 1)
    End Sub

    Public Sub legIns(ByVal dirlav As String, Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1)
        Dim righe() As String = Nothing
        ritorno = leggi3D.LeggiTabella_(dirlav, "instabil.str", righe, visualizzaerrore, "LEGGI INSTABILITA'")
        nroins = righe.Length
        Dimensiona(nroins)
        For i As Integer = 0 To nroins - 1
            betaX(i) = Val(VarBan.VarieBanali.Valore_(righe(i), " "))
            betaY(i) = Val(VarBan.VarieBanali.Valore_(righe(i), " "))
            betaZ(i) = Val(VarBan.VarieBanali.Valore_(righe(i), " "))
            lunasX(i) = Val(VarBan.VarieBanali.Valore_(righe(i), " "))
            lunasY(i) = Val(VarBan.VarieBanali.Valore_(righe(i), " "))
            lunasZ(i) = Val(VarBan.VarieBanali.Valore_(righe(i), " "))
        Next i
    End Sub

End Class

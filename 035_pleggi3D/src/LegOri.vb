''' <summary>
''' Reads the member orientations (file orientam.str): one angle in degrees a record, the
''' rotation of the member's local axes indexed by m3d_punori.
''' </summary>
Public Class LegOri
    Public nroori As Integer
    Public angolo_ori() As Double

    Public Sub New()
        ReDim angolo_ori(-1)
    End Sub

    Public Sub legori(ByVal dirlav As String, Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1)
        Dim righe() As String = Nothing
        ritorno = leggi3D.LeggiTabella_(dirlav, "orientam.str", righe, visualizzaerrore, "LEGGI ORIENTAMENTI")
        nroori = righe.Length
        ReDim angolo_ori(nroori - 1)
        For i As Integer = 0 To nroori - 1
            angolo_ori(i) = Val(VarBan.VarieBanali.Valore_(righe(i), " "))
        Next i
    End Sub

End Class

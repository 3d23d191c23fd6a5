''' <summary>
''' Reads the node descriptions (file desnodi.str): one description a record, indexed by
''' m3d_pundeN.
''' </summary>
Public Class legdesnod
    Public nrodesnod As Integer
    Public descrNod() As String

    Public Sub New()
        ReDim descrNod(-1)
    End Sub

    Public Sub legdesnod(ByVal dirlav As String, Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1)
        Dim righe() As String = Nothing
        ritorno = leggi3D.LeggiTabella_(dirlav, "desnodi.str", righe, visualizzaerrore, "LEGGI DESCRIZIONI NODI")
        nrodesnod = righe.Length
        ReDim descrNod(nrodesnod - 1)
        For i As Integer = 0 To nrodesnod - 1
            descrNod(i) = Trim(righe(i))
        Next i
    End Sub

End Class

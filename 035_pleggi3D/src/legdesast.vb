''' <summary>
''' Reads the member descriptions (file desaste.str): one description a record, indexed by
''' m3d_pundes.
''' </summary>
Public Class legdesast
    Public nrodesast As Integer
    Public descrAst() As String

    Public Sub New()
        ReDim descrAst(-1)
    End Sub

    Public Sub legdesast(ByVal dirlav As String, Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1)
        Dim righe() As String = Nothing
        ritorno = leggi3D.LeggiTabella_(dirlav, "desaste.str", righe, visualizzaerrore, "LEGGI DESCRIZIONI ASTE")
        nrodesast = righe.Length
        ReDim descrAst(nrodesast - 1)
        For i As Integer = 0 To nrodesast - 1
            descrAst(i) = Trim(righe(i))
        Next i
    End Sub

End Class

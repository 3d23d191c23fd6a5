''' <summary>
''' Reads the materials (file material.str): the name of one material a record. The sections'
''' punmat_sez count them from 1.
''' </summary>
Public Class legMat
    Public nromat As Integer
    Public nome() As String

    Public Sub New()
        ReDim nome(-1)
    End Sub

    Public Sub legmat(ByVal dirlav As String, Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1)
        Dim righe() As String = Nothing
        ritorno = leggi3D.LeggiTabella_(dirlav, "material.str", righe, visualizzaerrore, "LEGGI MATERIALI")
        nromat = righe.Length
        ReDim nome(nromat - 1)
        For i As Integer = 0 To nromat - 1
            nome(i) = Trim(righe(i))
        Next i
    End Sub

End Class

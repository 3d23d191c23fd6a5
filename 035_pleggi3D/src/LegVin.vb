''' <summary>
''' Reads the node constraints (file vincoli.str), indexed by m3d_vinnod: a record holds the type
''' ("L" free, "A" a pile with its diameter and length, "P" a footing with its sides, height and
''' eccentricities in places 2 to 6, any other letter a fixed constraint) and up to NRODATVIN data.
''' </summary>
Public Class LegVin
    Public Const NRODATVIN As Integer = 7

    Public nrovin As Integer
    Public tipvin() As Char
    Public datvin(,) As Double

    Public Sub New()
        ReDim tipvin(-1)
        ReDim datvin(-1, NRODATVIN - 1)
    End Sub

    Public Sub LegVin(ByVal dirlav As String, Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1)
        Dim righe() As String = Nothing
        ritorno = leggi3D.LeggiTabella_(dirlav, "vincoli.str", righe, visualizzaerrore, "LEGGI VINCOLI")
        nrovin = righe.Length
        ReDim tipvin(nrovin - 1)
        ReDim datvin(nrovin - 1, NRODATVIN - 1)
        For i As Integer = 0 To nrovin - 1
            tipvin(i) = CChar(UCase(Left(VarBan.VarieBanali.Valore_(righe(i), " ") & "L", 1)))
            For k As Integer = 0 To NRODATVIN - 1
                datvin(i, k) = Val(VarBan.VarieBanali.Valore_(righe(i), " "))
            Next k
        Next i
    End Sub

End Class

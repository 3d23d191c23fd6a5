''' <summary>
''' Reads the shell thicknesses (file spessori.str), indexed by m3d_punspe: a record holds the
''' thickness and the material, counted from 1 as in the sections.
''' </summary>
Public Class legSpe
    Public nrospe As Integer
    Public spessore() As Double
    Public punmat_spe() As Integer

    Public Sub New()
        ReDim spessore(-1)
        ReDim punmat_spe(-1)
    End Sub

    Public Sub legspe(ByVal dirlav As String, Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1)
        Dim righe() As String = Nothing
        ritorno = leggi3D.LeggiTabella_(dirlav, "spessori.str", righe, visualizzaerrore, "LEGGI SPESSORI")
        nrospe = righe.Length
        ReDim spessore(nrospe - 1)
        ReDim punmat_spe(nrospe - 1)
        For i As Integer = 0 To nrospe - 1
            spessore(i) = Val(VarBan.VarieBanali.Valore_(righe(i), " "))
            punmat_spe(i) = CInt(Val(VarBan.VarieBanali.Valore_(righe(i), " ")))
        Next i
    End Sub

End Class

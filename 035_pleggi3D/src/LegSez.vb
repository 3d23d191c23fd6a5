''' <summary>
''' Reads the member sections, the block that LegStr skips in struttur.str after the shells: a line
''' with their number, then one section a line, indexed by m3d_punsez, with its type ("R"
''' rectangular, "C" circular, ...), its material (counted from 1) and up to NRODIMSEZ dimensions
''' (for "R" the height, then the base).
''' </summary>
Public Class LegSez
    Public Const NRODIMSEZ As Integer = 10
    Private TITOLOMSG As String = "LEGGI SEZIONI"

    Public nrosez As Integer
    Public tipo_sez() As String
    Public punmat_sez() As Integer
    Public dimens_sez(,) As Double

    Public Sub New()
        ReDim tipo_sez(-1)
        ReDim punmat_sez(-1)
        ReDim dimens_sez(-1, NRODIMSEZ - 1)
    End Sub

    Public Sub legsez(ByVal dirlav As String, Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1)
        Dim riga As String
        Dim i, k As Integer
        ritorno = 1
        Try
            Using fileStr As New System.IO.StreamReader(dirlav & "\struttur.str")
                riga = fileStr.ReadLine()
                If InStr(LCase(riga), "release") = 0 Then Throw New System.IO.InvalidDataException("Rilevata release precedente alla 4.01.")
                ' coordinate (one line each), then nodes, members and shells (two lines each)
                For Each righePerDato As Integer In New Integer() {1, 2, 2, 2}
                    riga = fileStr.ReadLine()
                    For i = 0 To CInt(VarBan.VarieBanali.Valore_(riga, " ")) * righePerDato - 1
                        fileStr.ReadLine()
                    Next i
                Next
                riga = fileStr.ReadLine()
                nrosez = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                ReDim tipo_sez(nrosez - 1)
                ReDim punmat_sez(nrosez - 1)
                ReDim dimens_sez(nrosez - 1, NRODIMSEZ - 1)
                For i = 0 To nrosez - 1
                    riga = fileStr.ReadLine()
                    tipo_sez(i) = Trim(VarBan.VarieBanali.Valore_(riga, " "))
                    punmat_sez(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    For k = 0 To NRODIMSEZ - 1
                        dimens_sez(i, k) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    Next k
                Next i
            End Using
        Catch ex As Exception
            If visualizzaerrore = 1 Then MsgBox("Errore in lettura delle sezioni del file STRUTTUR.STR" & vbCr & "Try: " & ex.Message, MsgBoxStyle.Exclamation, TITOLOMSG)
            nrosez = 0
            ritorno = 0
        End Try
    End Sub

End Class

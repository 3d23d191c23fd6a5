''' <summary>
''' Reads the constraint reactions of one load case (file reazioni.NNN of the working folder, NNN
''' the case name on three digits): a first line with the number of rows and of sextets, then one
''' row a constrained node and sextet with the node name, the sextet and the six reactions Fx, Fy,
''' Fz, Mx, My, Mz in the global axes.
''' </summary>
Public Class LegRea
    Private TITOLOMSG As String = "LEGGI REAZIONI"

    Public nroele As Integer
    Public nroses As Integer
    Public nomnod() As Integer
    Public punses() As Integer
    Public forx() As Double
    Public fory() As Double
    Public forz() As Double
    Public momx() As Double
    Public momy() As Double
    Public momz() As Double

    Public Sub New()
        Dimensiona(0)
    End Sub

    Private Sub Dimensiona(ByVal nro As Integer)
        ReDim nomnod(nro - 1)
        ReDim punses(nro - 1)
        ReDim forx(nro - 1)
        ReDim fory(nro - 1)
        ReDim forz(nro - 1)
        ReDim momx(nro - 1)
        ReDim momy(nro - 1)
        ReDim momz(nro - 1)
    End Sub

    ''' <summary>
    ''' On return, ritorno is 1 on success and 0 on failure.
    ''' </summary>
    Public Sub LegRea(ByVal dirlav As String, ByVal visualizzaerrore As Integer, ByVal caso As Integer, Optional ByRef ritorno As Integer = 1)
        Dim riga As String
        Dim i As Integer
        ritorno = 1
        Try
            Using fileRea As New System.IO.StreamReader(LegAst.NomeFileCaso_(dirlav, "reazioni", caso))
                riga = fileRea.ReadLine()
                nroele = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                nroses = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                Dimensiona(nroele)
                For i = 0 To nroele - 1
                    riga = fileRea.ReadLine()
                    nomnod(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    punses(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    forx(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    fory(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    forz(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    momx(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    momy(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    momz(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                Next i
            End Using
        Catch ex As Exception
            If visualizzaerrore = 1 Then MsgBox("Errore in lettura delle reazioni del caso " & caso & vbCr & "Try: " & ex.Message, MsgBoxStyle.Exclamation, TITOLOMSG)
            nroele = 0
            ritorno = 0
        End Try
    End Sub

End Class

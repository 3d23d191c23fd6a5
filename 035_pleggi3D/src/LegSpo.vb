''' <summary>
''' Reads the node displacements of one load case (file spostam.NNN of the working folder, NNN the
''' case name on three digits): a first line with the number of rows and of sextets, then one row a
''' node and sextet with the node name, the sextet, the three displacements and the three rotations
''' in the global axes.
''' </summary>
Public Class LegSpo
    Private TITOLOMSG As String = "LEGGI SPOSTAMENTI"

    Public nroele As Integer
    Public nroses As Integer
    Public nomnod() As Integer
    Public punses() As Integer
    Public spox() As Double
    Public spoy() As Double
    Public spoz() As Double
    Public rotx() As Double
    Public roty() As Double
    Public rotz() As Double

    Public Sub New()
        Dimensiona(0)
    End Sub

    Private Sub Dimensiona(ByVal nro As Integer)
        ReDim nomnod(nro - 1)
        ReDim punses(nro - 1)
        ReDim spox(nro - 1)
        ReDim spoy(nro - 1)
        ReDim spoz(nro - 1)
        ReDim rotx(nro - 1)
        ReDim roty(nro - 1)
        ReDim rotz(nro - 1)
    End Sub

    ''' <summary>
    ''' On return, ritorno is 1 on success and 0 on failure.
    ''' </summary>
    Public Sub LegSpo(ByVal dirlav As String, ByVal visualizzaerrore As Integer, ByVal caso As Integer, Optional ByRef ritorno As Integer = 1)
        Dim riga As String
        Dim i As Integer
        ritorno = 1
        Try
            Using fileSpo As New System.IO.StreamReader(LegAst.NomeFileCaso_(dirlav, "spostam", caso))
                riga = fileSpo.ReadLine()
                nroele = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                nroses = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                Dimensiona(nroele)
                For i = 0 To nroele - 1
                    riga = fileSpo.ReadLine()
                    nomnod(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    punses(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    spox(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    spoy(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    spoz(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    rotx(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    roty(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    rotz(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                Next i
            End Using
        Catch ex As Exception
            If visualizzaerrore = 1 Then MsgBox("Errore in lettura degli spostamenti del caso " & caso & vbCr & "Try: " & ex.Message, MsgBoxStyle.Exclamation, TITOLOMSG)
            nroele = 0
            ritorno = 0
        End Try
    End Sub

End Class

''' <summary>
''' Reading shared by the table files of the working folder (orientations, materials,
''' descriptions, instability, constraints, thicknesses): a first line with the number of records,
''' then one record a line, in the order in which the structure's pointers count them from 0.
''' </summary>
Friend Module leggi3D

    ''' <summary>
    ''' The record lines of the file nomfil in righe; 1 on success, 0 (with a message when
    ''' visualizzaerrore = 1) when the file can't be read or is shorter than its count.
    ''' </summary>
    Friend Function LeggiTabella_(ByVal dirlav As String, ByVal nomfil As String, ByRef righe() As String, _
                                  ByVal visualizzaerrore As Integer, ByVal titolo As String) As Integer
        Dim riga As String
        Dim nro As Integer
        Try
            Using fileTab As New System.IO.StreamReader(dirlav & "\" & nomfil)
                riga = fileTab.ReadLine()
                nro = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                ReDim righe(nro - 1)
                For i As Integer = 0 To nro - 1
                    righe(i) = fileTab.ReadLine()
                    If righe(i) Is Nothing Then Throw New System.IO.EndOfStreamException("Record " & (i + 1) & " di " & nro & " mancante.")
                Next i
            End Using
        Catch ex As Exception
            If visualizzaerrore = 1 Then MsgBox("Errore in lettura del file " & nomfil.ToUpper & vbCr & "Try: " & ex.Message, MsgBoxStyle.Exclamation, titolo)
            ReDim righe(-1)
            Return 0
        End Try
        Return 1
    End Function

End Module

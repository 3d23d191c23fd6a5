''' <summary>
''' Reads the member results of one load case (file solaste.NNN of the working folder, NNN the
''' case name on three digits): a first line with the number of rows, of stations along each
''' member and of sextets, then one row a member, station and sextet, in this order, with the
''' member name, the sextet, the station and the six actions N, Ty, Tz, Mt, My, Mz. AggAst writes
''' the results back, once they have been changed.
''' </summary>
Public Class LegAst
    Private TITOLOMSG As String = "LEGGI SOLLECITAZIONI ASTE"

    Public nroele As Integer
    Public nropro As Integer
    Public nroses As Integer
    Public nomast() As Integer
    Public punses() As Integer
    Public punpro() As Integer
    Public forx() As Double
    Public fory() As Double
    Public forz() As Double
    Public momx() As Double
    Public momy() As Double
    Public momz() As Double

    Private m_nomfil As String = ""

    Public Sub New()
        Dimensiona(0)
    End Sub

    Private Sub Dimensiona(ByVal nro As Integer)
        ReDim nomast(nro - 1)
        ReDim punses(nro - 1)
        ReDim punpro(nro - 1)
        ReDim forx(nro - 1)
        ReDim fory(nro - 1)
        ReDim forz(nro - 1)
        ReDim momx(nro - 1)
        ReDim momy(nro - 1)
        ReDim momz(nro - 1)
    End Sub

    Friend Shared Function NomeFileCaso_(ByVal dirlav As String, ByVal radice As String, ByVal caso As Integer) As String
        Return dirlav & "\" & radice & "." & Format(caso, "000")
    End Function

    ''' <summary>
    ''' On return, ritorno is 1 on success and 0 on failure.
    ''' </summary>
    Public Sub LegAst(ByVal dirlav As String, ByVal visualizzaerrore As Integer, ByVal caso As Integer, Optional ByRef ritorno As Integer = 1)
        Dim riga As String
        Dim i As Integer
        ritorno = 1
        m_nomfil = NomeFileCaso_(dirlav, "solaste", caso)
        Try
            Using fileAst As New System.IO.StreamReader(m_nomfil)
                riga = fileAst.ReadLine()
                nroele = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                nropro = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                nroses = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                Dimensiona(nroele)
                For i = 0 To nroele - 1
                    riga = fileAst.ReadLine()
                    nomast(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    punses(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    punpro(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    forx(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    fory(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    forz(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    momx(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    momy(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                    momz(i) = Val(VarBan.VarieBanali.Valore_(riga, " "))
                Next i
            End Using
        Catch ex As Exception
            If visualizzaerrore = 1 Then MsgBox("Errore in lettura delle sollecitazioni del caso " & caso & vbCr & "Try: " & ex.Message, MsgBoxStyle.Exclamation, TITOLOMSG)
            nroele = 0
            ritorno = 0
        End Try
    End Sub

    ''' <summary>
    ''' Writes the results, as they are now, over the file read by the last LegAst.
    ''' </summary>
    Public Sub AggAst(Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1)
        Dim i As Integer
        ritorno = 1
        Try
            Using fileAst As New System.IO.StreamWriter(m_nomfil, False)
                fileAst.WriteLine(nroele & " " & nropro & " " & nroses)
                For i = 0 To nroele - 1
                    fileAst.WriteLine(nomast(i) & " " & punses(i) & " " & punpro(i) & " " & _
                                      Testo_(forx(i)) & " " & Testo_(fory(i)) & " " & Testo_(forz(i)) & " " & _
                                      Testo_(momx(i)) & " " & Testo_(momy(i)) & " " & Testo_(momz(i)))
                Next i
            End Using
        Catch ex As Exception
            If visualizzaerrore = 1 Then MsgBox("Errore in scrittura del file " & m_nomfil & vbCr & "Try: " & ex.Message, MsgBoxStyle.Exclamation, TITOLOMSG)
            ritorno = 0
        End Try
    End Sub

    Friend Shared Function Testo_(ByVal valore As Double) As String
        Return valore.ToString("R", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The row of the member nomast, sextet punses and station punpro; -1, with ritorno = 0, when
    ''' the results hold no such row.
    ''' </summary>
    Public Function punPosSol_(ByVal nomast As Integer, ByVal punses As Integer, ByVal punpro As Integer, Optional ByRef ritorno As Integer = 1) As Integer
        ritorno = 1
        For i As Integer = 0 To nroele - 1
            If Me.nomast(i) = nomast AndAlso Me.punses(i) = punses AndAlso Me.punpro(i) = punpro Then Return i
        Next i
        ritorno = 0
        Return -1
    End Function

End Class

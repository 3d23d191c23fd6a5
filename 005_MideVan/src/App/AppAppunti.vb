Imports System.Text

''' <summary>
''' Tabelle di testo negli appunti, come le copia e le incolla un foglio di calcolo: una riga
''' per riga di tabella, le celle separate da tabulazioni.
''' </summary>
Public Module AppAppunti

    ''' <summary>Vero quando negli appunti c'è testo da incollare come tabella.</summary>
    Public Function CsvDisponibili() As Boolean
        Return Clipboard.ContainsText()
    End Function

    ''' <summary>Numero di righe e di colonne (la riga più lunga) della tabella negli appunti.</summary>
    Public Sub CSVDimensioni(ByRef righe As Integer, ByRef colonne As Integer)
        Dim r() As String = RigheAppunti()
        righe = r.Length
        colonne = 0
        For Each s As String In r
            colonne = Math.Max(colonne, s.Split(ControlChars.Tab).Length)
        Next
    End Sub

    ''' <summary>
    ''' La tabella negli appunti, (riga, colonna); le celle che una riga non ha sono vuote.
    ''' </summary>
    Public Function CSVIncolla() As String(,)
        Dim r() As String = RigheAppunti()
        Dim nr, nc As Integer
        CSVDimensioni(nr, nc)
        Dim m(nr - 1, nc - 1) As String
        For i As Integer = 0 To nr - 1
            Dim c() As String = r(i).Split(ControlChars.Tab)
            For j As Integer = 0 To nc - 1
                m(i, j) = If(j < c.Length, c(j), String.Empty)
            Next
        Next
        Return m
    End Function

    ''' <summary>Copia negli appunti la tabella (riga, colonna).</summary>
    Public Sub CSVCopia2(ByVal tabella As String(,))
        Dim sb As New StringBuilder
        For i As Integer = 0 To tabella.GetLength(0) - 1
            For j As Integer = 0 To tabella.GetLength(1) - 1
                If j > 0 Then sb.Append(ControlChars.Tab)
                sb.Append(tabella(i, j))
            Next
            sb.Append(ControlChars.CrLf)
        Next
        Clipboard.SetText(sb.ToString)
    End Sub

    ' Le righe del testo negli appunti, senza le righe vuote finali.
    Private Function RigheAppunti() As String()
        Dim t As String = Clipboard.GetText()
        Dim r As New List(Of String)(t.Replace(ControlChars.CrLf, ControlChars.Lf).Split(ControlChars.Lf))
        While r.Count > 0 AndAlso r(r.Count - 1).Length = 0
            r.RemoveAt(r.Count - 1)
        End While
        Return r.ToArray
    End Function

End Module

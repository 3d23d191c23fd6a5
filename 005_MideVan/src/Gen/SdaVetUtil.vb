''' <summary>Operazioni sui vettori di interi (SdaVetInteri).</summary>
Public Module SdaVetUtil

    ''' <summary>Elimina i valori ripetuti consecutivi (su un vettore ordinato: tutti i doppi).</summary>
    Public Sub VetEliminaDoppi(ByVal v As SdaVetInteri)
        Dim i As Integer = 1
        While i < v.Numero
            If v(i) = v(i - 1) Then
                v.Elimina(i)
            Else
                i += 1
            End If
        End While
    End Sub

    ''' <summary>Testo dei valori dalla posizione i0 per n posizioni, separati da virgole.</summary>
    Public Function VetToString(ByVal v As SdaVetInteri, ByVal i0 As Integer, ByVal n As Integer) As String
        Dim sb As New System.Text.StringBuilder
        For i As Integer = i0 To Math.Min(i0 + n, v.Numero) - 1
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(v(i).ToString)
        Next
        Return sb.ToString
    End Function

End Module

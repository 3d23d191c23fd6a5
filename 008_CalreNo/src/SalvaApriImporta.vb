Imports System.IO

''' <summary>
''' Scelte dei capitoli della relazione salvate nella cartella dei dati personalizzati: un file
''' di testo con una riga "rel_cb_N = True|False" per capitolo.
''' </summary>
Public Module SalvaApriImporta

    ''' <summary>
    ''' Builds a snapshot of the current flags. The array order is the line order that SalvaInCustom
    ''' writes, and ApriDaCustom's Select Case has to list the same keys for a saved file to load
    ''' back fully.
    ''' </summary>
    Private Function Scelte() As KeyValuePair(Of String, Boolean)()
        Return New KeyValuePair(Of String, Boolean)() { _
            Kv("rel_cb_1", rel_cb_1), Kv("rel_cb_2", rel_cb_2), Kv("rel_cb_3", rel_cb_3), Kv("rel_cb_4", rel_cb_4), _
            Kv("rel_cb_5", rel_cb_5), Kv("rel_cb_6", rel_cb_6), Kv("rel_cb_7", rel_cb_7), Kv("rel_cb_8", rel_cb_8), _
            Kv("rel_cb_9", rel_cb_9), Kv("rel_cb_10", rel_cb_10), Kv("rel_cb_11", rel_cb_11), Kv("rel_cb_11b", rel_cb_11b), _
            Kv("rel_cb_12", rel_cb_12), Kv("rel_cb_13", rel_cb_13), Kv("rel_cb_14", rel_cb_14), Kv("rel_cb_15", rel_cb_15), _
            Kv("rel_cb_16", rel_cb_16), Kv("rel_cb_17", rel_cb_17), Kv("rel_cb_18", rel_cb_18), Kv("rel_cb_19", rel_cb_19), _
            Kv("rel_cb_20", rel_cb_20), Kv("rel_cb_21", rel_cb_21), Kv("rel_cb_22", rel_cb_22), Kv("rel_cb_23", rel_cb_23), _
            Kv("rel_cb_24", rel_cb_24)}
    End Function

    Private Function Kv(ByVal k As String, ByVal v As Boolean) As KeyValuePair(Of String, Boolean)
        Return New KeyValuePair(Of String, Boolean)(k, v)
    End Function

    ''' <summary>Salva le scelte dei capitoli nel file nf della cartella Custom.</summary>
    Public Sub SalvaInCustom(ByVal nf As String)
        Dim righe As New List(Of String)
        For Each s As KeyValuePair(Of String, Boolean) In Scelte()
            righe.Add(s.Key & " = " & s.Value.ToString)
        Next
        File.WriteAllLines(Path.Combine(g_dp.DirCustom, nf), righe)
    End Sub

    ''' <summary>Legge le scelte dei capitoli dal file nf della cartella Custom.</summary>
    Public Sub ApriDaCustom(ByVal nf As String)
        ' The key is split from the value at the first "=". In "rel_cb_5 = False" the "=" is at
        ' position 9, so the key is "rel_cb_5" and the value is False. Lines with no "=" or with
        ' an unreadable value are skipped, unknown keys are ignored, missing keys leave their flag
        ' unchanged, and a repeated key takes its last value.
        For Each r As String In File.ReadAllLines(Path.Combine(g_dp.DirCustom, nf))
            Dim p As Integer = r.IndexOf("="c)
            If p < 0 Then Continue For
            Dim v As Boolean
            If Not Boolean.TryParse(r.Substring(p + 1).Trim, v) Then Continue For
            Select Case r.Substring(0, p).Trim
                Case "rel_cb_1" : rel_cb_1 = v
                Case "rel_cb_2" : rel_cb_2 = v
                Case "rel_cb_3" : rel_cb_3 = v
                Case "rel_cb_4" : rel_cb_4 = v
                Case "rel_cb_5" : rel_cb_5 = v
                Case "rel_cb_6" : rel_cb_6 = v
                Case "rel_cb_7" : rel_cb_7 = v
                Case "rel_cb_8" : rel_cb_8 = v
                Case "rel_cb_9" : rel_cb_9 = v
                Case "rel_cb_10" : rel_cb_10 = v
                Case "rel_cb_11" : rel_cb_11 = v
                Case "rel_cb_11b" : rel_cb_11b = v
                Case "rel_cb_12" : rel_cb_12 = v
                Case "rel_cb_13" : rel_cb_13 = v
                Case "rel_cb_14" : rel_cb_14 = v
                Case "rel_cb_15" : rel_cb_15 = v
                Case "rel_cb_16" : rel_cb_16 = v
                Case "rel_cb_17" : rel_cb_17 = v
                Case "rel_cb_18" : rel_cb_18 = v
                Case "rel_cb_19" : rel_cb_19 = v
                Case "rel_cb_20" : rel_cb_20 = v
                Case "rel_cb_21" : rel_cb_21 = v
                Case "rel_cb_22" : rel_cb_22 = v
                Case "rel_cb_23" : rel_cb_23 = v
                Case "rel_cb_24" : rel_cb_24 = v
            End Select
        Next
    End Sub

End Module

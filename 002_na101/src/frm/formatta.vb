Namespace frm
    ''' <summary>
    ''' Text of numbers and words for the reports and tables, shared by the programs (this one file
    ''' is compiled into each project that imports its frm.formatta). The format of formatta2_ is a
    ''' row of codes "(XX_valore)": FD_n a field n characters wide with the number on the right,
    ''' FS_n the same with the number on the left, DV_n (or CD_n) n decimals, NP_1 no decimals,
    ''' ZR_0 zero written as "0", SC_c the character c after the field. Decimals are written with
    ''' ".".
    ''' </summary>
    Module formatta

        Public Function formatta2_(ByVal valore As Double, ByVal formato As String, Optional ByVal moltiplicatore As Double = 1.0#) As String
            Dim larghezza As Integer = 0, decimali As Integer = 2
            Dim aDestra As Boolean = True, zeroSecco As Boolean = False
            Dim separatore As String = ""
            For Each codice As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(formato, "\(([A-Za-z]{2})_([^)]*)\)")
                Dim dato As String = codice.Groups(2).Value
                Select Case UCase(codice.Groups(1).Value)
                    Case "FD"
                        larghezza = CInt(Val(dato)) : aDestra = True
                    Case "FS"
                        larghezza = CInt(Val(dato)) : aDestra = False
                    Case "DV", "CD"
                        decimali = CInt(Val(dato))
                    Case "NP"
                        If Val(dato) = 1 Then decimali = 0
                    Case "ZR"
                        zeroSecco = True
                    Case "SC"
                        separatore = dato
                End Select
            Next
            valore = Math.Round(valore * moltiplicatore, decimali, MidpointRounding.AwayFromZero)
            Dim testo As String
            If zeroSecco AndAlso valore = 0 Then
                testo = "0"
            Else
                If valore = 0 Then valore = 0 ' no "-0"
                testo = valore.ToString("F" & decimali, Globalization.CultureInfo.InvariantCulture)
            End If
            If aDestra Then
                testo = testo.PadLeft(larghezza)
            Else
                testo = testo.PadRight(larghezza)
            End If
            Return testo & separatore
        End Function

        ''' <summary>
        ''' testo in a field of lunghezza characters, centred (centra = 1) or on the left, cut to the
        ''' field with tronca = 1, filled with riempimento (a blank when "").
        ''' </summary>
        Public Function testoformattato_(ByVal testo As String, ByVal lunghezza As Integer, ByVal centra As Integer, _
                                         ByVal tronca As Integer, ByVal riempimento As String) As String
            Dim car As Char = If(riempimento = "", " "c, riempimento.Chars(0))
            If testo Is Nothing Then testo = ""
            If tronca = 1 AndAlso testo.Length > lunghezza Then testo = testo.Substring(0, lunghezza)
            If centra = 1 AndAlso testo.Length < lunghezza Then testo = New String(car, (lunghezza - testo.Length) \ 2) & testo
            Return testo.PadRight(lunghezza, car)
        End Function

    End Module
End Namespace

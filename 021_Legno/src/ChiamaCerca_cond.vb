Option Strict On
Imports p_gest

Module ChiamaCerca_cond
    Private Const TITOLOLOC As String = "CHIAMA CERCA"
    Private cer0_pathLavoro As String             ' percorso in cui lavoro


    ''' <summary>
    ''' Exchanges data with Cerca.exe through files in the work folder: it writes CercaIn.txt, waits
    ''' for the tool to exit, then reads the first line of CercaOut.txt. testoOriginale changes only
    ''' when a non-empty result is read.
    ''' </summary>
    Public Sub cer1_CercaNomi(ByVal titolo As String, _
                         ByRef testoOriginale As String, _
                         ByVal tipo As Integer, _
                         Optional ByVal soloPrimo As Integer = 0, _
                         Optional ByVal lavoro As String = "")
        ' in testo originale si passa il testo originale da cercare e si riceve il testo trovato 
        '      N.B. Il testo originale in output è modificato solo se trovato un risultato

        Dim ritorno As Long
        Dim pos1, pos2 As Integer


        Dim rit1 As System.IO.StreamReader = Nothing
        Dim fil1 As String = ""

        If lavoro = "" Then
            cer0_pathLavoro = gest.Gestionale.ge2_dir.dirlav
        Else
            cer0_pathLavoro = gest.Gestionale.ge2_dir.dirlavori_() & "\" & lavoro
        End If


        'se esiste cancello il file di output
        If Dir(cer0_pathLavoro & "\CercaOut.txt") <> "" Then
            Kill(cer0_pathLavoro & "\CercaOut.txt")
        End If

        ' richiamo rutine di preparazione file di input
        cer1_ScriviInputCerca(titolo, testoOriginale, tipo)

        If Dir(gest.Gestionale.ge2_dir.dirpro & "\Cerca.exe") = "" Then
            MsgBox("File inesistente: " & Chr(13) & gest.Gestionale.ge2_dir.dirpro & "\Cerca.exe", MsgBoxStyle.Exclamation, "ERRORE")
            Exit Sub
        End If

        If lavoro = "" Then
            ' Shell with wait set to True blocks until Cerca.exe exits, so CercaOut.txt is
            ' complete when it is read.
            ritorno = Shell(gest.Gestionale.ge2_dir.dirpro & "\Cerca.exe |diroot=" & gest.Gestionale.ge2_dir.diroot & "|", AppWinStyle.NormalFocus, True)
            ' non metto l'indicazione del lavoro quindi verrà aperta la sua classica scelta lavoro
        Else
            ' gestendo il parametro lavoro
            ritorno = Shell(gest.Gestionale.ge2_dir.dirpro & "\Cerca.exe |diroot=" & gest.Gestionale.ge2_dir.diroot & "|lavoro=" & Trim(lavoro) & "|", AppWinStyle.NormalFocus, True)
        End If
        If Dir(cer0_pathLavoro & "\CercaOut.txt") <> "" Then
            'leggo il file di ritorno
            Try
                rit1 = New System.IO.StreamReader(cer0_pathLavoro & "\CercaOut.txt")
                fil1 = rit1.ReadLine
                rit1.Close()
            Catch ex As Exception
                ' After a read error fil1 stays "", so testoOriginale is left unchanged.
                If Not rit1 Is Nothing Then rit1.Close()
                MsgBox("nome file : " & cer0_pathLavoro & "\CercaOut.txt" & Chr(13) & "Try: " & ex.Message, MsgBoxStyle.Exclamation, "ERRORE IN LETTURA FILE")
            End Try

            If soloPrimo = 0 Then
                If fil1 <> "" Then testoOriginale = Trim(fil1)
            Else
                ' Keeps the text before whichever of ',' or '-' comes first. For example "ROSSI,
                ' MARIO-12" gives "ROSSI" and "AB-CD" gives "AB". A separator in first position
                ' leaves the text empty, and the original is kept.
                pos1 = InStr(1, fil1, ",")
                pos2 = InStr(1, fil1, "-")

                If pos2 > pos1 And pos1 > 0 Then
                    pos2 = -1
                ElseIf pos2 < pos1 And pos2 > 0 Then
                    pos1 = -1
                End If

                If pos1 > 0 Then
                    fil1 = Left(fil1, pos1 - 1)
                ElseIf pos2 > 0 Then
                    fil1 = Left(fil1, pos2 - 1)
                End If
                If fil1 <> "" Then testoOriginale = Trim(fil1)
            End If
        End If
    End Sub


    ''' <summary>
    ''' cer0_pathLavoro must already be set, as cer1_CercaNomi does. The file is overwritten in the
    ''' system ANSI code page, one line each for title, text and type, in that order.
    ''' </summary>
    Sub cer1_ScriviInputCerca(ByVal titolo As String, ByVal stringa As String, ByVal tipo As Integer)
        Dim fil1 As System.IO.StreamWriter

        fil1 = My.Computer.FileSystem.OpenTextFileWriter(cer0_pathLavoro & "\CercaIn.txt", False, System.Text.Encoding.Default)

        fil1.WriteLine(titolo)
        fil1.WriteLine(stringa)
        fil1.WriteLine(CStr(tipo))

        fil1.Close()
    End Sub


End Module

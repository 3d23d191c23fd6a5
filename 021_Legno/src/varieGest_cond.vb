Imports p_gest

Module varieGest_cond
    Public vg3_editStampe As String = ""
    Public vg4_traceAttivo As Integer = 0

    ''' <summary>
    ''' The root part always comes first and "dachi" always comes last. IDC, RCO, IDM and IDT are
    ''' added only when ge5_idce is not empty. A demo launch sends "IDM=_" instead of the real id.
    ''' </summary>
    Public Function vg4_StringaLancioModuli_(idtempo As String, _
            Optional ByVal dachi As String = "menu", _
            Optional ByVal versioneDemo As Integer = 0) As String
        '==============
        ' "IDC=_|DIROOT=xxxx|lavoro=yyyy|IDM=ABCDE|dachi=menu|"
        '       oppure   "IDM=_" in caso di modulo demo
        Dim risu As String
        ' Unquoted, so the string starts and ends with "|".
        risu = vg4_str_root_(0)
        VarBan.VarieBanali.aggiungi_info(risu, "lavoro=" & gest.Gestionale.ge2_dir.lavoro, 1, 0, 1)
        If gest.Gestionale.ge5_idce <> "" Then
            VarBan.VarieBanali.aggiungi_info(risu, "IDC=" & gest.Gestionale.ge5_idce, 1, 0, 1)
            VarBan.VarieBanali.aggiungi_info(risu, "RCO=" & gest.Gestionale.ge2_RELEASE, 1, 0, 1)
            If versioneDemo = 0 Then
                VarBan.VarieBanali.aggiungi_info(risu, "IDM=" & gest.Gestionale.ge5_idmi, 1, 0, 1)
            Else
                VarBan.VarieBanali.aggiungi_info(risu, "IDM=_", 1, 0, 1)
            End If
            VarBan.VarieBanali.aggiungi_info(risu, "IDT=" & idtempo, 1, 0, 1)
        End If
        VarBan.VarieBanali.aggiungi_info(risu, "dachi=" & dachi, 1, 0, 1)

        vg4_StringaLancioModuli_ = risu
    End Function

    Public Function vg4_str_root_(Optional ByVal apici As Integer = 0) As String
        Dim risu As String = "|diroot=" & gest.Gestionale.ge2_dir.diroot & "|"
        ' al posto di apice c'è la virgoletta dei doppi apici
        If apici = 1 Then risu = Chr(34) & risu & Chr(34)
        vg4_str_root_ = risu
    End Function

    Public Sub vg4_infosu()
        MsgBox("Esempio Software srl" & Chr(13) & _
        "Via Esempio, 1A" & Chr(13) & _
        "00000 - CITTA" & Chr(13) & _
               "Tel. 000/000.00.00" & Chr(13) & _
                "Fax. 000/000.00.01" & Chr(13) _
              , MsgBoxStyle.Information, gest.Gestionale.ge2_TITOLOPROG)
    End Sub

    ''' <summary>
    ''' The key id is read from this process's command line. With infoagg = 1 the full command line
    ''' is appended to the message.
    ''' </summary>
    Public Sub vg4_infoChiave(rigacomando As String, Optional ByVal infoagg As Integer = 0)
        Dim messa As String = VarBan.VarieBanali.estraistringadiretto_(rigacomando, "IDC", "", 0, 0)
        ' 23/02/2015=Per errore, l'estrazione è avvenuta con une prova nel programma, infatti sulla riga comando c'è IDC ma anche IDCF
        If messa = "" Then
            messa = "Chiave hardware non trovata."
        Else
            messa = "ID chiave:" & Chr(13) & messa
        End If

        If infoagg = 1 Then
            messa = messa & Chr(13) & Chr(13) & "command:" & Chr(13) & Command()
        End If
        MsgBox(messa, MsgBoxStyle.Information, gest.Gestionale.ge2_TITOLOPROG)
    End Sub


    ''' <summary>
    ''' Only the first line of the file is read. All outputs are reset before reading, so a read
    ''' error leaves RelDol = 0, RelFil = 0, oggetto = "" and ritorno = 0.
    ''' </summary>
    Public Sub vg4_DatiDaPrimaRiga_(nomfil As String, _
                         Optional ByRef RelDol As Double = 0, _
                         Optional ByRef RelFil As Double = 0, _
                         Optional ByRef oggetto As String = "", _
                         Optional ByRef ritorno As Integer = 1)
        '=========================================================
        ' N.B. La release non è letta dalla riga di comando, ma dal file
        Dim riga1 As String = ""
        Dim dato As String = ""
        RelDol = 0
        RelFil = 0
        oggetto = ""
        ritorno = 1
        Try
            Using sr As New IO.StreamReader(nomfil)
                riga1 = sr.ReadLine
                sr.Close()
            End Using
        Catch ex As Exception
            MsgBox("Errore in lettura del file " & nomfil & Chr(13) & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, "DOLMENWIN")
            ritorno = 0
            Exit Sub
        End Try
        ' caso di release versione 12 e successivamente
        If VarBan.VarieBanali.estraistringadatesto_(riga1, "RELEASE", dato, "=", "[]", 0) = 1 Then
            ' Val gives 0 when the text does not start with a number.
            RelDol = Val(dato)
        ElseIf VarBan.VarieBanali.estraistringadatesto_(riga1, "ReleasePrinera", dato, "=", "[]", 0) = 1 Then
            RelDol = Val(dato)
        End If
        ' caso di release quando non ho lanciato il programma con il parametro release=NN
        ' cosa che deve quindi succedere solo quando mi richiamo in batch
        If VarBan.VarieBanali.estraistringadatesto_(riga1, "ReleaseQuestoFile", dato, "=", "[]", 0) = 1 Then
            RelFil = Val(dato)
        End If
        If VarBan.VarieBanali.estraistringadatesto_(riga1, "oggetto", dato, "=", "[]", 0) = 1 Then
            oggetto = dato
        End If
    End Sub

    Public Function vg4_salvaFilePrimaRiga_(Optional ByVal descrizione As String = "non_presente", _
                                               Optional ByVal oggetto As String = "non_presente", _
                                               Optional ByVal RelFil As Double = 0) As String
        ' aggiunta gestione release==============
        ' ATTENZIONE ################################                                               
        ' ELIMINATA LA RIGA COMANDO DALL'INFORMAZIONE CHE METTO SU PRIMA RIGA
        Dim risu As String
        ' These bracketed keys are the ones vg4_DatiDaPrimaRiga_ reads back, so renaming one here
        ' breaks reading files saved from now on.
        risu = "DOLMENWIN [QuestoProgramma=" & gest.Gestionale.ge2_TITOLOPROG & "] " & _
               "[Descrizione=" & descrizione & "] " & _
               "[Oggetto=" & oggetto & "] " & _
               "[ReleasePrinera=" & Val(gest.Gestionale.ge2_RELEASE) & "] " & _
               "[ReleaseQuestoFile=" & RelFil & "]"
        vg4_salvaFilePrimaRiga_ = risu
    End Function

    ''' <summary>
    ''' Creates or truncates the trace log and writes the title with a timestamp. When tracing is
    ''' off it does nothing and ritorno stays 1.
    ''' </summary>
    Public Sub vg4_tracesis_inizzializza(Optional ByVal cartella As String = "", _
                                         Optional ByRef ritorno As Integer = 1)
        '==========================================================================
        Dim fil As String
        ritorno = 1
        If vg4_traceAttivo = 0 Then Exit Sub
        If cartella = "" Then cartella = gest.Gestionale.ge2_dir.dirTem
        ' This path must match the one built in vg4_tracesis_agg, or entries go to a different
        ' file.
        fil = cartella & "\" & gest.Gestionale.ge2_INIFILE & "_tracesis.log"
        Try
            Using sr As New IO.StreamWriter(fil)
                sr.WriteLine(gest.Gestionale.ge2_TITOLOPROG & "  " & Now.ToString)
                sr.Close()
            End Using
        Catch ex As Exception
            MsgBox("Errore in scrittura del file " & fil & Chr(13) & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, "DOLMENWIN")
            ritorno = 0
            Exit Sub
        End Try
    End Sub

    Public Sub vg4_tracesis_agg(ByVal testo As String, _
                            Optional ByVal descrizione As String = "Generico", _
                            Optional ByVal cartella As String = "", _
                            Optional ByRef ritorno As Integer = 1)
        '================================================================
        Dim fil As String
        ' When tracing is off it returns before ritorno is set, so the caller's value is left as
        ' passed.
        If vg4_traceAttivo = 0 Then Exit Sub
        If cartella = "" Then cartella = gest.Gestionale.ge2_dir.dirTem
        fil = cartella & "\" & gest.Gestionale.ge2_INIFILE & "_tracesis.log"
        ritorno = 1
        Try
            ' Append mode also creates the file, so entries are written even if the log was never
            ' initialised.
            Using SR As New IO.StreamWriter(fil, True)
                VarBan.VarieBanali.SalvaDatoFile(SR, testo, descrizione, "")
                SR.Close()
            End Using
        Catch ex As Exception
            MsgBox("Errore in scrittura del file " & fil & Chr(13) & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, "DOLMENWIN")
            ritorno = 0
        End Try
    End Sub


    ''' <summary>
    ''' The editor comes from MENU.editor in prinera.ini, with "(windir)" replaced by the Windows
    ''' folder. Without that entry notepad in the Windows folder is used. A path that does not exist
    ''' falls back to explorer.exe.
    ''' </summary>
    Public Sub vg3_settaEditorStampe(Optional ByVal edStampe As String = "")
        Dim wrkdat As String = ""
        Dim daconfr As String, ainconfr As String
        Dim pos1 As Integer, pos2 As Integer
        If edStampe <> "" Then vg3_editStampe = edStampe : Exit Sub
        wrkdat = gest.Gestionale.ge2_dir.dirimp & "\prinera.ini"
        ' wrkdat goes in as the ini file path. From here on it is treated as the editor path.
        If VarBan.VarieBanali.impostazionesufile_(wrkdat, "MENU.editor", wrkdat, "", 0, " ") = 1 Then
            ' se l'editor è previsto NEL WIND, ne cerco il nome
            daconfr = "(windir)"
            ainconfr = Environment.GetEnvironmentVariable("windir") 'pone nella metavariabile WINDIR il percorso di windows
            VarBan.VarieBanali.sostituisci_stringa(wrkdat, daconfr, ainconfr, pos1, pos2, 1, 0)
        Else
            wrkdat = Environment.GetEnvironmentVariable("windir") & "\notepad.exe"
        End If
        If Dir(wrkdat) = "" Then
            ' se non trovo il programma indicato, metto explorer come default
            wrkdat = "explorer.exe"
        End If

        vg3_editStampe = Trim(wrkdat)
    End Sub

    ''' <summary>
    ''' With soloSeEsiste = 0 the editor is started even for a file that does not exist. If
    ''' vg3_settaEditorStampe has not set an editor, only a message is shown.
    ''' </summary>
    Public Sub vg3_lanciaBloccoNote(nomfil As String, Optional soloSeEsiste As Integer = 0)
        ' il parametro soloSeEsiste è per gestire il caso di visione del risultato, che valido solo se il file esiste,
        ' altrimenti cosa visoaliziziamo a fare?

        If soloSeEsiste = 1 Then
            If Dir(nomfil) = "" Then
                MsgBox("File inesistente.", MsgBoxStyle.Exclamation, nomfil)
                Exit Sub
            End If
        End If
        If vg3_editStampe <> "" Then
            ' Process.Start does not wait for the editor to close.
            Process.Start(vg3_editStampe, Chr(34) & nomfil & Chr(34))
        Else
            MsgBox("Nessun editor previsto per la visualizzazione delle stampe!", MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
        End If
    End Sub

End Module

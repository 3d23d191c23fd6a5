''' <summary>
''' Gestione dei database dei sestetti di sollecitazione NA1_32_sol (0 di lavoro, 1 copia per la
''' relazione): lettura, copia, inserimento, salvataggio e importazione dal modello 3D.
''' Componenti (puntip): 0 N, 1 Ty, 2 Tz, 3 Mt, 4 My, 5 Mz.
''' </summary>
Module NA1_02_sollecitazioni

    Public Function NA1_50_sol_valore_(ByVal db1 As Integer, ByVal punses As Integer, ByVal puntip As Integer) As Double

        ' Come in NA1_50_sol_assegna_, un puntip di 5 o piu' legge MomZ.
        If puntip = 0 Then
            NA1_50_sol_valore_ = NA1_32_sol(db1).Nr(punses)
        ElseIf puntip = 1 Then
            NA1_50_sol_valore_ = NA1_32_sol(db1).Ty(punses)
        ElseIf puntip = 2 Then
            NA1_50_sol_valore_ = NA1_32_sol(db1).Tz(punses)
        ElseIf puntip = 3 Then
            NA1_50_sol_valore_ = NA1_32_sol(db1).MomT(punses)
        ElseIf puntip = 4 Then
            NA1_50_sol_valore_ = NA1_32_sol(db1).MomY(punses)
        Else
            NA1_50_sol_valore_ = NA1_32_sol(db1).MomZ(punses)
        End If

    End Function

    ''' <summary>
    ''' Copia tutto il database ori (sestetti, provenienza e casi attivi) nel database des.
    ''' </summary>
    Public Sub NA1_50_sol_database_copia(ByVal ori As Integer, ByVal des As Integer)

        ' Copying a database onto itself would change nothing, so it returns at once.
        If ori = des Then Exit Sub
        ' Only the destination is created when missing; the source at index ori must already
        ' exist.
        If NA1_32_sol(des) Is Nothing Then NA1_32_sol(des) = New NA1_20_sol
        NA1_32_sol(des).Numero = NA1_32_sol(ori).Numero
        NA1_32_sol(des).locale = NA1_32_sol(ori).locale
        ' Whole arrays are copied, slots past Numero included. Both objects are NA1_20_sol, so the
        ' lengths match and nothing is truncated.
        Array.Copy(NA1_32_sol(ori).Nr, NA1_32_sol(des).Nr, NA1_32_sol(ori).Nr.Length)
        Array.Copy(NA1_32_sol(ori).Ty, NA1_32_sol(des).Ty, NA1_32_sol(ori).Ty.Length)
        Array.Copy(NA1_32_sol(ori).Tz, NA1_32_sol(des).Tz, NA1_32_sol(ori).Tz.Length)
        Array.Copy(NA1_32_sol(ori).MomT, NA1_32_sol(des).MomT, NA1_32_sol(ori).MomT.Length)
        Array.Copy(NA1_32_sol(ori).MomY, NA1_32_sol(des).MomY, NA1_32_sol(ori).MomY.Length)
        Array.Copy(NA1_32_sol(ori).MomZ, NA1_32_sol(des).MomZ, NA1_32_sol(ori).MomZ.Length)
        Array.Copy(NA1_32_sol(ori).descr, NA1_32_sol(des).descr, NA1_32_sol(ori).descr.Length)
        ' The node count is copied on its own; nomnod_3d and cas_attivo_3d are then copied in
        ' full, so the 3D provenance of des becomes the same as that of ori.
        NA1_32_sol(des).nronod_3d = NA1_32_sol(ori).nronod_3d
        Array.Copy(NA1_32_sol(ori).nomnod_3d, NA1_32_sol(des).nomnod_3d, NA1_32_sol(ori).nomnod_3d.Length)
        Array.Copy(NA1_32_sol(ori).cas_attivo_3d, NA1_32_sol(des).cas_attivo_3d, NA1_32_sol(ori).cas_attivo_3d.Length)

    End Sub

    ''' <summary>
    ''' Empties the database only by setting Numero to 0: the sestetti stay in the arrays but are
    ''' past the count, so adding, copying and saving ignore them. locale and the 3D nodes and
    ''' active cases are left as they are.
    ''' </summary>
    Public Sub NA1_50_sol_annulla(ByVal db1 As Integer)

        If NA1_32_sol(db1) Is Nothing Then NA1_32_sol(db1) = New NA1_20_sol
        NA1_32_sol(db1).Numero = 0

    End Sub

    ''' <summary>
    ''' Aggiunge un sestetto in coda; 0 (con un messaggio) quando il database e' pieno.
    ''' </summary>
    Public Function NA1_50_sol_aggiungi_(ByVal db1 As Integer, ByVal Nr As Double, ByVal Ty As Double, ByVal Tz As Double, _
                                         ByVal MomT As Double, ByVal MomY As Double, ByVal MomZ As Double, ByVal descr As String) As Integer
        Dim p As Integer

        ' p is the first free slot. The arrays hold NA1_30_MAXSOL + 1 sestetti (indices 0 to
        ' NA1_30_MAXSOL), so the count after adding, p + 1, is checked against that capacity
        ' before anything is written.
        p = NA1_32_sol(db1).Numero
        If VarBan.VarieBanali.controlloDimMax_(p + 1, NA1_30_MAXSOL + 1, "numero dei sestetti di sollecitazione", 1) = 0 Then Return 0
        NA1_32_sol(db1).Nr(p) = Nr
        NA1_32_sol(db1).Ty(p) = Ty
        NA1_32_sol(db1).Tz(p) = Tz
        NA1_32_sol(db1).MomT(p) = MomT
        NA1_32_sol(db1).MomY(p) = MomY
        NA1_32_sol(db1).MomZ(p) = MomZ
        NA1_32_sol(db1).descr(p) = descr
        ' Numero grows only after all seven fields of slot p are written, so a refused insertion
        ' leaves the count unchanged.
        NA1_32_sol(db1).Numero = p + 1
        Return 1

    End Function

    ''' <summary>
    ''' Una riga di testo "N Ty Tz Mt My Mz descrizione" (separatori spazi) come sestetto locale; 0
    ''' quando la riga non ha sei numeri.
    ''' </summary>
    Public Function NA1_50_sol_aggiungi_da_riga_(ByVal db1 As Integer, ByVal riga As String) As Integer
        Dim v(5) As Double
        Dim dato As String
        Dim i As Integer

        ' Six values are taken in turn with a space as separator. An empty value returns 0 before
        ' anything is added, so a line with fewer than six numbers leaves the database untouched.
        For i = 0 To 5
            dato = VarBan.VarieBanali.Valore_(riga, " ")
            If Trim(dato) = "" Then Return 0
            ' Val reads only a dot as the decimal separator: "12.5" gives 12.5, while "12,5" gives
            ' 12. This is why NA1_50_sol_riga_ writes dots.
            v(i) = Val(dato)
        Next i
        ' The description stored is riga as it stands after the six reads, trimmed. The sestetto
        ' takes the locale value already set for the database.
        Return NA1_50_sol_aggiungi_(db1, v(0), v(1), v(2), v(3), v(4), v(5), Trim(riga))

    End Function

    ''' <summary>
    ''' Il sestetto come riga di testo, nel formato letto da NA1_50_sol_aggiungi_da_riga_.
    ''' </summary>
    Public Function NA1_50_sol_riga_(ByVal db1 As Integer, ByVal punses As Integer) As String
        Dim riga As String = ""
        Dim puntip As Integer

        For puntip = 0 To 5
            ' CStr follows the current culture, so 12.5 may come out as "12,5". Replacing the
            ' comma gives "12.5", which Val reads back exactly. Components follow puntip order 0
            ' to 5, each followed by one space.
            riga = riga & CStr(NA1_50_sol_valore_(db1, punses, puntip)).Replace(",", ".") & " "
        Next puntip
        Return riga & NA1_32_sol(db1).descr(punses)

    End Function

    Public Sub NA1_50_sol_salva_su_file(ByVal pf1 As System.IO.StreamWriter, ByVal db1 As Integer)
        Dim i As Integer

        ' Saving order is: locale, the 3D nodes, the active cases, then Numero and the sestetti.
        ' Each indexed key carries its index after a space, for example "NA1_sol_Nr 3".
        VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).locale, "NA1_sol_locale")
        VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).nronod_3d, "NA1_sol_nronod_3d")
        For i = 0 To NA1_32_sol(db1).nronod_3d - 1
            VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).nomnod_3d(i), "NA1_sol_nomnod_3d " & i)
        Next i
        ' Only nonzero case flags are written, so a flag of 0 is simply absent from the file. The
        ' loop runs to NA1_30_MAXCAS_3D inclusive, matching the array bound.
        For i = 0 To NA1_30_MAXCAS_3D
            If NA1_32_sol(db1).cas_attivo_3d(i) <> 0 Then VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).cas_attivo_3d(i), "NA1_sol_cas_attivo_3d " & i)
        Next i
        VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).Numero, "NA1_sol_Numero")
        ' Only the first Numero sestetti are written; slots past the count are not saved.
        For i = 0 To NA1_32_sol(db1).Numero - 1
            VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).Nr(i), "NA1_sol_Nr " & i)
            VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).Ty(i), "NA1_sol_Ty " & i)
            VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).Tz(i), "NA1_sol_Tz " & i)
            VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).MomT(i), "NA1_sol_MomT " & i)
            VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).MomY(i), "NA1_sol_MomY " & i)
            VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).MomZ(i), "NA1_sol_MomZ " & i)
            VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_sol(db1).descr(i), "NA1_sol_descr " & i)
        Next i

    End Sub

    ''' <summary>
    ''' 1 se la riga s1 e' un dato del database db1 (e lo assegna), 0 altrimenti.
    ''' </summary>
    Public Function NA1_50_sol_leggi_da_file_(ByVal s1 As String, ByVal db1 As Integer) As Integer

        ' NA1_32_sol(db1) must exist here. Each key is tried in order: the first one that matches
        ' assigns the value and returns 1, and 0 means no key of this database matched s1.
        With NA1_32_sol(db1)
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .locale, "NA1_sol_locale") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .nronod_3d, "NA1_sol_nronod_3d") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .nomnod_3d, "NA1_sol_nomnod_3d") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .cas_attivo_3d, "NA1_sol_cas_attivo_3d") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .Numero, "NA1_sol_Numero") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .Nr, "NA1_sol_Nr") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .Ty, "NA1_sol_Ty") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .Tz, "NA1_sol_Tz") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .MomT, "NA1_sol_MomT") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .MomY, "NA1_sol_MomY") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .MomZ, "NA1_sol_MomZ") = 1 Then Return 1
            If VarBan.VarieBanali.recordfiledatAssegna_(s1, .descr, "NA1_sol_descr") = 1 Then Return 1
        End With
        Return 0

    End Function

    ''' <summary>
    ''' Legge il modello 3D della cartella di lavoro (struttura e casi di carico); con ritorno = 0
    ''' NA1_34_lettura_dati3D_riuscita va a 0.
    ''' </summary>
    Public Sub NA1_50_sol_leggi_modello_3d(ByRef ritorno As Integer, Optional ByVal visualizzaerrore As Integer = 1)

        ' The load cases are read only if the structure was read, and both calls set ritorno.
        NA1_32_str3d.legstr(Gestionale.ge2_dir.dirlav, "struttur.str", ritorno, visualizzaerrore)
        If ritorno = 1 Then NA1_32_casi3d.legcas(Gestionale.ge2_dir.dirlav, "", ritorno, visualizzaerrore)
        ' cas_attivo_3d holds NA1_30_MAXCAS_3D + 1 flags. With NA1_30_MAXCAS_3D = 99, a model with
        ' 100 cases passes and one with 101 is refused.
        If ritorno = 1 And NA1_32_casi3d.nrocas_cas > NA1_30_MAXCAS_3D + 1 Then
            If visualizzaerrore = 1 Then MsgBox("Troppi casi di carico nel modello 3D.", MsgBoxStyle.Exclamation, Gestionale.ge2_TITOLOPROG)
            ritorno = 0
        End If
        ' The global flag records the final outcome, which includes a refusal for too many cases.
        NA1_34_lettura_dati3D_riuscita = ritorno

    End Sub

    ''' <summary>
    ''' Se nessun caso e' attivo, attiva i casi allo stato limite ultimo (TIPOVER=SLU...).
    ''' </summary>
    Public Sub NA1_50_sol_casi_default(ByVal db1 As Integer)
        Dim pc As Integer

        ' Any nonzero flag among the model's cases leaves the current selection exactly as it is.
        For pc = 0 To NA1_32_casi3d.nrocas_cas - 1
            If NA1_32_sol(db1).cas_attivo_3d(pc) <> 0 Then Exit Sub
        Next pc
        For pc = 0 To NA1_32_casi3d.nrocas_cas - 1
            ' TIPOVER is compared in lower case, so "SLU" and "Slu_fond" activate the case, while
            ' "SLE" or a missing value does not.
            If LCase(VarBan.VarieBanali.estraistringadiretto_(NA1_32_casi3d.infagg_cas(pc), "TIPOVER", "", 0, 0)).StartsWith("slu") Then
                NA1_32_sol(db1).cas_attivo_3d(pc) = 1
            End If
        Next pc

    End Sub

    ''' <summary>
    ''' Riempie il database db1 dal modello 3D: per ogni caso attivo, sestetto e nodo scelto, le
    ''' sollecitazioni di estremita' (nel sistema locale) di ogni asta verticale che termina nel nodo,
    ''' l'asta di collegamento fra le due travi; i momenti sono trasportati dal nodo al piano di
    ''' contatto, che sta NA1_50_sol_deltaX_valore_ piu' in alto lungo l'asse X.
    ''' </summary>
    Public Sub NA1_50_sol_da_3d(ByVal db1 As Integer, ByRef ritorno As Integer, Optional ByVal visualizzaerrore As Integer = 1)

        Dim sas As New p_leggi3D.LegAst
        Dim pc, ps, pn, pa, punnod, pro, posiz As Integer
        Dim dx As Double

        ' Numero is reset before reading. On any failure the sub exits with ritorno = 0 and keeps
        ' the sestetti added up to that point. locale = 0 marks the contents as imported.
        ritorno = 1
        NA1_32_sol(db1).Numero = 0
        NA1_32_sol(db1).locale = 0
        ' The offset of the contact plane, multiplied by UML, is applied to every imported
        ' sestetto.
        dx = NA1_50_sol_deltaX_valore_() * UML

        For pc = 0 To NA1_32_casi3d.nrocas_cas - 1
            ' Only a flag of exactly 1 imports the case, and its results are then loaded into sas
            ' for the loops below.
            If NA1_32_sol(db1).cas_attivo_3d(pc) = 1 Then
                sas.LegAst(Gestionale.ge2_dir.dirlav, visualizzaerrore, NA1_32_casi3d.nomcas_cas(pc), ritorno)
                If ritorno = 0 Then Exit Sub
                For ps = 0 To sas.nroses - 1
                    For pn = 0 To NA1_32_sol(db1).nronod_3d - 1
                        ' The node name is turned into an index (-1 when missing). m3d_punnod then
                        ' gives the node number that is compared with the bar ends.
                        punnod = NA1_32_str3d.punNodoDaNome_(NA1_32_sol(db1).nomnod_3d(pn))
                        If punnod = -1 Then
                            If visualizzaerrore = 1 Then MsgBox("Nodo non trovato nel modello 3D: " & NA1_32_sol(db1).nomnod_3d(pn), MsgBoxStyle.Exclamation, Gestionale.ge2_TITOLOPROG)
                            ritorno = 0
                            Exit Sub
                        End If
                        punnod = NA1_32_str3d.m3d_punnod(punnod)
                        For pa = 0 To NA1_32_str3d.m3d_nroast - 1
                            ' A vertical bar contributes only when one of its ends is the node:
                            ' the first station for the first end, the last station (nropro - 1)
                            ' for the second. If both ends are the node, the second end wins.
                            If NA1_32_str3d.AstaVerticale_(pa) = 1 Then
                                pro = -1
                                If NA1_32_str3d.m3d_punco1(pa) = punnod Then pro = 0
                                If NA1_32_str3d.m3d_punco2(pa) = punnod Then pro = sas.nropro - 1
                                If pro <> -1 Then
                                    posiz = sas.punPosSol_(NA1_32_str3d.m3d_nomast(pa), ps, pro, ritorno)
                                    If ritorno = 0 Then Exit Sub
                                    ' Forces and Mt pass through unchanged. My and Mz move to the
                                    ' point dx along X: with dx = 10, Fz = 100 and My = 0, My at
                                    ' the plane is 1000. The description tags the case, sestetto,
                                    ' node and bar. A full database stops the import.
                                    If NA1_50_sol_aggiungi_(db1, sas.forx(posiz), sas.fory(posiz), sas.forz(posiz), sas.momx(posiz), _
                                                            sas.momy(posiz) + dx * sas.forz(posiz), sas.momz(posiz) - dx * sas.fory(posiz), _
                                                            "|Cas=" & NA1_32_casi3d.nomcas_cas(pc) & "|ses=" & ps & "|Nod=" & NA1_32_sol(db1).nomnod_3d(pn) & _
                                                            "|Ast=" & NA1_32_str3d.m3d_nomast(pa) & "|") = 0 Then
                                        ritorno = 0
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next pa
                    Next pn
                Next ps
            End If
        Next pc

    End Sub

End Module

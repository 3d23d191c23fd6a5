' Holds the shared parameter database gp2_dt and the routines that build, copy, save and reload
' it. A build starts with gp3_AnnullaDatabase, which frees the 500 parameter slots by setting
' punme0 to -1 and resets the position counter. gp3_inserisciMen0 and gp3_inserisciMen1 then
' declare menus and submenus, and gp3_InserisciIntero, gp3_InserisciDouble and
' gp3_InserisciStringa place parameters at indices the caller chooses, after capacity and
' duplicate checks. Every check reports through the ByRef ritorno (1 accepted, 0 refused) and
' shows a message box on refusal, so callers stop at the first 0. gp3_salvadati writes current
' values keyed by type and index, and gp3_leggidati reads those keys back into the matching
' arrays.
Imports p_genPar.VarBan.VarieBanali


Public Module module1

    ''' <summary>
    ''' Caption used on every message box raised by the checks in this module.
    ''' </summary>
    Const TITOLOLOC As String = "GENPAR"

    ''' <summary>
    ''' Single shared instance that the panel code reads and resets through gp2_dt.
    ''' </summary>
    Public gp2_dt As New parametri_database
    ''' <summary>
    ''' This default stays in force until gp3_impostazioniBase replaces it.
    ''' </summary>
    Public gp2_nomefilPar As String = "c:\prinera09\custom\pi_parame.tx1"    'nome del file parametri in uso
    Public gp2_primaRigaSF As String = ""                                   'prima riga del file durante il salvataggio o altre cose  in lettura o scrittura
    Public gp2_accettato As Integer = 1                                     'la finestra parametri è stata uscita accettando il valore  
    ''' <summary>
    ''' This is the next display position handed to an inserted parameter. Each Inserisci routine
    ''' stores the current value in posiz and then increments it, so three inserts give posiz 0, 1,
    ''' 2 and leave it at 3. gp3_AnnullaDatabase sets it back to 0.
    ''' </summary>
    Public gp2_posCor As Integer = 0

    ''' <summary>
    ''' Capacity limits enforced by gp3_Maxparametri, gp3_Maxmen0_ and gp3_Maxmen1_. GP1_MaxParam
    ''' matches the 0 to 499 range that gp3_AnnullaDatabase clears.
    ''' </summary>
    Public Const GP1_MaxParam As Integer = 500
    Public Const GP1_MaxMenu As Integer = 20
    Public Const GP1_MaxSottoMenu As Integer = 50
    Public Const GP1_MaxParSottoMenu As Integer = 40

    '-------------------------------------------------------------------
    Public Sub gp3_impostazioniBase(ByVal nomFilParametri As String, ByVal primaRigaSalvaFile As String)
        gp2_nomefilPar = nomFilParametri
        ' This stored header is written as the first line by gp3_salvadati.
        gp2_primaRigaSF = primaRigaSalvaFile
    End Sub
    '-------------------------------------------------------------------


    '-------------------------------------------------------------------------------------------
    'nome:       gp3_leggidati
    'input:      dt1 as parametri_database     --> databasa da leggere
    '            nomfil   as string            --> path+nomefile da leggere
    '            ritorno  as integer           --> codice di ritorno (1=ok / 0 = errore)
    'output:     
    'descrizione: legge i dati relativi al database fornito come parametro e li ritorna
    '-------------------------------------------------------------------------------------------
    Public Sub gp3_leggidati(ByVal dt1 As parametri_database, ByVal nomfil As String, ByRef ritorno As Integer)
        ' sel receives the value text and ivar the indices that recordfiledati extracts from a
        ' matching line. Only ivar(0), the parameter index, is used below.
        Dim sel As String = "", linea As String
        Dim ivar(2) As Integer
        ritorno = 1

        Try
            Using sr As New System.IO.StreamReader(nomfil)

                linea = sr.ReadLine
                While linea IsNot Nothing

                    ' Each line is tried against the three keys in turn. A line matching none of
                    ' them, such as the header line written by gp3_salvadati, is skipped.
                    If recordfiledati(linea, "VuteI", sel, ivar) = 1 Then
                        ' Val returns 0 for text with no leading number, so a malformed value
                        ' loads as 0 rather than failing.
                        dt1.VuteI(ivar(0)) = Val(sel)

                    ElseIf recordfiledati(linea, "VuteD", sel, ivar) = 1 Then
                        dt1.VuteD(ivar(0)) = Val(sel)

                    ElseIf recordfiledati(linea, "VuteS", sel, ivar) = 1 Then
                        dt1.VuteS(ivar(0)) = sel

                    End If

                    linea = sr.ReadLine
                End While
                sr.Close()
            End Using


            Exit Sub


        Catch ex As Exception
            ' Any exception, such as a missing file or an index outside the arrays, ends the read
            ' with 0. Values assigned before the failure stay in dt1.
            ritorno = 0
            Exit Sub
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------
    'nome:       gp3_salvadati
    'input:      dt1 as parametri_database     --> databasa da leggere
    '            nomfil   as string            --> path+nomefile da scrivere
    '            ritorno  as integer           --> codice di ritorno (1=ok / 0 = errore)
    'output:     
    'descrizione: salva i dati fornito come parametro nel file indicato
    '-------------------------------------------------------------------------------------------
    Public Sub gp3_salvadati(ByVal dt1 As parametri_database, ByVal nomfil As String, ByRef ritorno As Integer)
        Dim descrizione As String
        Dim i As Integer
        ritorno = 1

        Dim Fs As System.IO.StreamWriter

        ' The False argument overwrites any existing file instead of appending. Errors while
        ' opening or writing are not caught here and reach the caller with ritorno still 1.
        Fs = My.Computer.FileSystem.OpenTextFileWriter(nomfil, False)

        Fs.WriteLine(gp2_primaRigaSF)

        For i = 0 To dt1.nroPar - 1

            ' Free slots, left by gp3_AnnullaDatabase or skipped over by gp3_Maxparametri, are not
            ' written, so the file holds only inserted parameters.
            If dt1.punme0(i) = -1 Then  'se il parametro è una variante base non viene salvato
                Continue For
            End If

            descrizione = dt1.descri(i)
            ' The type code picks both the array and the key prefix: 11 is double, 21 is string,
            ' and any other code, including 1 and a type 2 already converted to 1, is saved as
            ' integer. These keys are the ones gp3_leggidati looks for.
            If dt1.tipo(i) = 11 Then
                VarBan.VarieBanali.SalvaDatoFile(Fs, dt1.VuteD(i), "VuteD " & i, descrizione)

            ElseIf dt1.tipo(i) = 21 Then
                VarBan.VarieBanali.SalvaDatoFile(Fs, dt1.VuteS(i), "VuteS " & i, descrizione)

            Else
                VarBan.VarieBanali.SalvaDatoFile(Fs, dt1.VuteI(i), "VuteI " & i, descrizione)

            End If

        Next
        Fs.Close()

    End Sub

    '-------------------------------------------------------------------------------------------
    'nome:       gp3_copiaDataBase
    'input:      dt1 as parametri_database     --> da copiare
    '            dt2 as parametri_database     --> database dove copiare 
    'output:     
    'descrizione: copia un databasa in un altro
    '-------------------------------------------------------------------------------------------
    Public Sub gp3_copiaDataBase(ByVal dt1 As parametri_database, ByVal dt2 As parametri_database)
        Dim i, j As Integer
        ' Only the first nroPar parameters and nroMe0 menus are copied. Slots beyond those counts
        ' keep whatever dt2 already held.
        dt2.nroPar = dt1.nroPar
        For i = 0 To dt2.nroPar - 1
            dt2.posiz(i) = dt1.posiz(i)
            'valori correnti
            dt2.VuteD(i) = dt1.VuteD(i)
            dt2.VuteI(i) = dt1.VuteI(i)
            dt2.VuteS(i) = dt1.VuteS(i)
            'altri set di limiti
            dt2.EsiLiS(i) = dt1.EsiLiS(i)
            dt2.EsiLiI(i) = dt1.EsiLiI(i)
            dt2.LimSuD(i) = dt1.LimSuD(i)
            dt2.LimInD(i) = dt1.LimInD(i)
            dt2.LimSuI(i) = dt1.LimSuI(i)
            dt2.LimInI(i) = dt1.LimInI(i)
            'valori predefiniti
            dt2.VpreD(i) = dt1.VpreD(i)
            dt2.VpreI(i) = dt1.VpreI(i)
            dt2.VpreS(i) = dt1.VpreS(i)
            'tipo e descrizione
            dt2.tipo(i) = dt1.tipo(i)
            dt2.descri(i) = dt1.descri(i)
            dt2.punme0(i) = dt1.punme0(i)
            dt2.punme1(i) = dt1.punme1(i)
            dt2.punAtt(i) = dt1.punAtt(i)
        Next
        dt2.nroMe0 = dt1.nroMe0
        For j = 0 To dt2.nroMe0 - 1
            dt2.desMe0(j) = dt1.desMe0(j)
            dt2.nroMe1(j) = dt1.nroMe1(j)
            ' nroMe1(j) is copied just above, so this inner loop uses the source's submenu count
            ' for each menu.
            For i = 0 To dt2.nroMe1(j) - 1
                dt2.deLMe1(j, i) = dt1.deLMe1(j, i)
                dt2.deCMe1(j, i) = dt1.deCMe1(j, i)
                dt2.simMe1(j, i) = dt1.simMe1(j, i)
            Next
        Next
    End Sub

    '-------------------------------------------------------------------
    Public Sub gp3_Maxmen0_(ByVal dt1 As parametri_database, ByVal pme0 As Integer, ByRef ritorno As Integer)
        ritorno = 1


        ' An index already inside the current menu count is accepted with no change.
        If pme0 <= dt1.nroMe0 - 1 Then Exit Sub
        If pme0 + 1 > GP1_MaxMenu Then
            ritorno = 0
            MsgBox("E' stato raggiunto il numero massimo di menu inseribili.", MsgBoxStyle.Exclamation, TITOLOLOC)
        Else
            ' The count grows by exactly one per call, not to pme0 + 1. For example, nroMe0 = 3
            ' with pme0 = 3 gives 4, and so does pme0 = 6.
            dt1.nroMe0 += 1
        End If
    End Sub
    '-------------------------------------------------------------------
    Public Sub gp3_Maxmen1_(ByVal dt1 As parametri_database, ByVal pme0 As Integer, ByVal pme1 As Integer, ByRef ritorno As Integer)
        ritorno = 1

        gp3_Maxmen0_(dt1, pme0, ritorno)

        If ritorno = 0 Then Exit Sub

        ' The same rule as for menus, applied per menu: an existing submenu index is accepted,
        ' otherwise nroMe1(pme0) grows by one, up to 50.
        If pme1 <= dt1.nroMe1(pme0) - 1 Then Exit Sub
        If pme1 + 1 > GP1_MaxSottoMenu Then
            ritorno = 0
            MsgBox("E' stato raggiunto il numero massimo di sottomenu inseribili.", MsgBoxStyle.Exclamation, TITOLOLOC)
        Else
            dt1.nroMe1(pme0) += 1
        End If
    End Sub

    '-------------------------------------------------------------------
    Public Sub gp3_Maxparametri(ByVal dt1 As parametri_database, ByVal ppar As Integer, ByRef ritorno As Integer)
        ritorno = 1
        If ppar <= dt1.nroPar - 1 Then Exit Sub
        ' ppar + 1 > 500 accepts index 499, so 499 is the highest index accepted. This runs
        ' before gp3_controllaParametroEsistente reads punme0(ppar), so an index of 500 or more is
        ' refused before it is used.
        If ppar + 1 > GP1_MaxParam Then
            ritorno = 0
            MsgBox("E' stato raggiunto il numero massimo di parametri inseribili.", MsgBoxStyle.Exclamation, TITOLOLOC)
        Else
            ' Unlike the menu counts, nroPar jumps straight to ppar + 1, so nroPar = 10 and ppar =
            ' 14 give 15. Slots 10 to 13 stay free.
            dt1.nroPar = ppar + 1
        End If
    End Sub
    '-------------------------------------------------------------------
    Public Sub gp3_controllaParametroEsistente(ByVal dt1 As parametri_database, ByVal ppar As Integer, ByRef ritorno As Integer)
        ritorno = 1

        ' The free marker is the -1 written by gp3_AnnullaDatabase, so inserting twice at the same
        ' index is refused.
        If dt1.punme0(ppar) <> -1 Then
            MsgBox("Parametro gia' presente!punpar= " & ppar, MsgBoxStyle.Critical, TITOLOLOC)
            ritorno = 0
        End If
    End Sub

    '-------------------------------------------------------------------
    Public Sub gp3_inserisciMen0(ByVal dt1 As parametri_database, ByVal pme0 As Integer, ByVal descrizione As String, ByRef ritorno As Integer)
        Call gp3_Maxmen0_(dt1, pme0, ritorno)
        If ritorno = 0 Then Exit Sub

        ' Because gp3_Maxmen0_ also accepts an existing index, inserting a menu again replaces its
        ' description and resets its submenu count to 0.
        dt1.desMe0(pme0) = descrizione
        dt1.nroMe1(pme0) = 0

    End Sub

    '-------------------------------------------------------------------
    Public Sub gp3_inserisciMen1(ByVal dt1 As parametri_database, ByVal pme0 As Integer, ByVal pme1 As Integer, _
                                 ByVal descrLunga As String, ByVal descrCorta As String, ByRef ritorno As Integer, Optional ByVal simboli As String = "")
        ' The parent menu must already exist. This makes the gp3_Maxmen0_ call inside gp3_Maxmen1_
        ' return 1 at once.
        If pme0 > dt1.nroMe0 - 1 Then
            ritorno = 0
            MsgBox("Si e' cercato di creare un sottomenu che punta ad un menu inesistente.", MsgBoxStyle.Information, TITOLOLOC)
            Exit Sub
        End If
        Call gp3_Maxmen1_(dt1, pme0, pme1, ritorno)
        If ritorno = 0 Then Exit Sub

        dt1.deLMe1(pme0, pme1) = descrLunga
        dt1.deCMe1(pme0, pme1) = descrCorta
        dt1.simMe1(pme0, pme1) = simboli

    End Sub

    '-------------------------------------------------------------------
    Public Sub gp3_controlloEsistenzaSottomenu(ByVal dt1 As parametri_database, ByVal pme0 As Integer, ByVal pme1 As Integer, ByRef ritorno As Integer)
        ritorno = 1
        ' OrElse keeps nroMe1(pme0) from being read when pme0 is beyond the menu count.
        If pme0 > dt1.nroMe0 - 1 OrElse pme1 > dt1.nroMe1(pme0) - 1 Then
            ritorno = 0
            MsgBox("Si a un sottomenu inesistente.", MsgBoxStyle.Information, TITOLOLOC)
            Exit Sub
        End If
    End Sub

    '-------------------------------------------------------------------
    Public Sub gp3_InserisciStringa(ByVal dt1 As parametri_database, ByVal pMen0 As Integer, ByVal pMen1 As Integer, ByVal ppar As Integer, ByVal valPre As String, _
                                    ByVal descrizione As String, ByRef ritorno As Integer, Optional ByVal Patt As Integer = -1)
        ' Of the three insert routines, only this one checks the submenu first. It then checks
        ' capacity, which may raise nroPar, and finally that the slot is free.
        Call gp3_controlloEsistenzaSottomenu(dt1, pMen0, pMen1, ritorno)
        If ritorno = 0 Then Exit Sub
        Call gp3_Maxparametri(dt1, ppar, ritorno)
        If ritorno = 0 Then Exit Sub
        Call gp3_controllaParametroEsistente(dt1, ppar, ritorno)
        If ritorno = 0 Then Exit Sub

        dt1.posiz(ppar) = gp2_posCor : gp2_posCor = gp2_posCor + 1
        ' Current and default start equal, so a later reset restores the inserted value.
        dt1.VuteS(ppar) = valPre
        dt1.VpreS(ppar) = valPre
        dt1.tipo(ppar) = 21
        dt1.descri(ppar) = descrizione
        dt1.punme0(ppar) = pMen0
        dt1.punme1(ppar) = pMen1
        dt1.punAtt(ppar) = Patt

    End Sub

    '-------------------------------------------------------------------
    Public Sub gp3_InserisciIntero(ByVal dt1 As parametri_database, ByVal pMen0 As Integer, ByVal pMen1 As Integer, ByVal ppar As Integer, ByVal valPre As Integer, ByVal descrizione As String, _
                                   ByVal tip As Integer, ByRef ritorno As Integer, Optional ByVal ELiSup As Integer = 0, Optional ByVal Lsup As Integer = 0, Optional ByVal ELiInf As Integer = 0, Optional ByVal Linf As Integer = 0, Optional ByVal Patt As Integer = -1)
        Call gp3_Maxparametri(dt1, ppar, ritorno)
        If ritorno = 0 Then Exit Sub
        Call gp3_controllaParametroEsistente(dt1, ppar, ritorno)
        If ritorno = 0 Then Exit Sub

        dt1.posiz(ppar) = gp2_posCor : gp2_posCor = gp2_posCor + 1
        ' Type 2 values are converted by ColInteroDaPrinera_ and stored as type 1, so both the
        ' current and the default value hold the converted number.
        If tip = 2 Then valPre = VarBan.VarieBanDrawing.ColInteroDaPrinera_(valPre) : tip = 1
        dt1.VuteI(ppar) = valPre
        ' The limit flags and limits are stored as given; nothing here compares valPre against
        ' them.
        dt1.EsiLiS(ppar) = ELiSup
        dt1.EsiLiI(ppar) = ELiInf
        dt1.LimSuI(ppar) = Lsup
        dt1.LimInI(ppar) = Linf
        dt1.VpreI(ppar) = valPre
        dt1.tipo(ppar) = tip
        dt1.descri(ppar) = descrizione
        dt1.punme0(ppar) = pMen0
        dt1.punme1(ppar) = pMen1
        dt1.punAtt(ppar) = Patt

    End Sub

    '------------------------------------------------------------------------
    Public Sub gp3_AnnullaDatabase(ByVal dt1 As parametri_database)
        Dim i As Integer
        gp2_posCor = 0
        dt1.nroPar = 0
        dt1.nroMe0 = 0
        ' The range 0 to 499 covers every slot allowed by GP1_MaxParam. Limits, type, descriptions
        ' and menu texts are not cleared, but setting nroMe0 to 0 lets menu slots be declared
        ' again.
        For i = 0 To 499
            dt1.posiz(i) = 0
            'valori correnti
            dt1.VuteD(i) = -1
            dt1.VuteI(i) = -1
            ' String slots use the text "-1" as their empty marker, matching the numeric -1 used
            ' for the other arrays.
            dt1.VuteS(i) = "-1"
            'valori predefiniti
            dt1.VpreD(i) = -1
            dt1.VpreI(i) = -1
            dt1.VpreS(i) = "-1"
            'associazione menu
            dt1.punme0(i) = -1
        Next
    End Sub

    '-------------------------------------------------------------------
    Public Sub gp3_InserisciDouble(ByVal dt1 As parametri_database, ByVal pMen0 As Integer, ByVal pMen1 As Integer, ByVal ppar As Integer, ByVal valPre As Double, ByVal descrizione As String, _
                                  ByRef ritorno As Integer, Optional ByVal ELiSup As Integer = 0, Optional ByVal Lsup As Double = 0, Optional ByVal ELiInf As Integer = 0, Optional ByVal Linf As Double = 0, Optional ByVal Patt As Integer = -1)

        Call gp3_Maxparametri(dt1, ppar, ritorno)
        If ritorno = 0 Then Exit Sub
        Call gp3_controllaParametroEsistente(dt1, ppar, ritorno)
        If ritorno = 0 Then Exit Sub

        dt1.posiz(ppar) = gp2_posCor : gp2_posCor = gp2_posCor + 1
        dt1.VuteD(ppar) = valPre
        dt1.EsiLiS(ppar) = ELiSup
        dt1.EsiLiI(ppar) = ELiInf
        dt1.LimSuD(ppar) = Lsup
        dt1.LimInD(ppar) = Linf
        dt1.VpreD(ppar) = valPre
        ' Code 11 is the one gp3_salvadati uses to save this parameter through VuteD.
        dt1.tipo(ppar) = 11
        dt1.descri(ppar) = descrizione
        dt1.punme0(ppar) = pMen0
        dt1.punme1(ppar) = pMen1
        dt1.punAtt(ppar) = Patt

    End Sub

End Module

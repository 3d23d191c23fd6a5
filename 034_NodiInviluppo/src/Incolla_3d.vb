Imports p_gest.gest
Imports NodiInviluppo.VarBan

''' <summary>Contiene procedure di lettura delle posizioni dei nodi inglobati</summary>
Module Incolla_3d

    ''' <summary>
    ''' Fixed name in the project directory. The same file serves both node and member reads,
    ''' which are told apart by record keys.
    ''' </summary>
    Private Const inll0_nomefile As String = "clip_prinera_3d.tmp"

    Private Function inll1_nomfil_() As String

        ' The path is rebuilt on every call from Gestionale.ge2_dir.dirpro.
        inll1_nomfil_ = Gestionale.ge2_dir.dirpro & "\" & inll0_nomefile

    End Function

    ''' <summary>
    ''' Estrae il numero del primo nodo della lista dei nodi selezionati nell'ultimo editing.
    ''' </summary>
    ''' <param name="nomeprimonodo">Nome del primo nodo</param>
    ''' <remarks>Se la selezione del nodo dal punto di vista del lavoro non è riuscita, restituise un numero nullo.</remarks>
    Public Sub inll1_nodi_primo(ByRef nomeprimonodo As Integer)

        Dim rec As String, nomnodofas As String, formatofas As String, nomefile As String

        rec = "" : nomnodofas = "" : formatofas = ""
        nomefile = inll1_nomfil_()

        'Inizializza la variabile di ritorno
        nomeprimonodo = Nothing

        'Legge il file prelevando i dati della selezione
        Try
            Using objReader As New IO.StreamReader(nomefile)
                ' The loop tests rec before reading, so the Nothing from ReadLine at end of
                ' file still passes once through the checks below before the loop stops.
                Do While rec IsNot Nothing
                    rec = objReader.ReadLine()
                    'Se non è un record descrittivo del formato salva il record di testo, il nome del nodo e il numero
                    If VarieBanali.recordfiledatAssegna_(rec, nomnodofas, "NomeLavoro") = 1 Then GoTo 1
                    ' GoTo 1 acts as "next record": each line is matched to at most one key,
                    ' with NomeLavoro and Formato tried first.
                    If VarieBanali.recordfiledatAssegna_(rec, formatofas, "Formato") = 1 Then GoTo 1
                    ' For an Integer, Nothing is 0. Once a nonzero node number is read, the
                    ' remaining NomeNodo records are skipped and only the first is kept.
                    If nomeprimonodo <> Nothing Then GoTo 1
                    If VarieBanali.recordfiledatAssegna_(rec, nomeprimonodo, "NomeNodo") = 1 Then GoTo 1
1:                  Loop
            End Using
        Catch ex As Exception
            ' Any read error, including a missing file, returns with what was read so far (0
            ' if the file could not be opened). It also skips the job and format check.
            Exit Sub
        End Try

        'Controllo che sia stata effettuata una selezione dall'ultimo editing.
        If LCase(nomnodofas) <> LCase(Gestionale.ge2_dir.lavoro) Or LCase(formatofas) <> "selezione_oggetti_struttura" Then
            ' The comparison is case-insensitive. The file must name the current job and carry
            ' Formato selezione_oggetti_struttura, or the result is reset to 0.
            nomeprimonodo = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Estrae i nomi dei nodi selezionti nell'ultimo editing. Il processo utilizza la funzione vera e propria di 
    ''' estrazione dei dati e si limita a stringare l'output.
    ''' </summary>
    ''' <param name="nro3d">Numero del nodo da inserire</param>
    ''' <param name="nom3d">Identificativo del nodo da inserire</param>
    ''' <param name="nodistringa">Risultato della funzione</param>
    ''' <remarks>Il metodo utilizza la funzione effettiva..., la funzione di inserimento e di rinumerazione utilizzano le stesse informazioni come prerequisito</remarks>
    Public Sub inll1_nodi_stringa(ByVal nro3d As Integer, ByVal nom3d() As Integer, ByRef nodistringa As String)

        'Numera le informazioni in ingresso
        Dim nroins As Integer, nominser(UBound(nom3d)) As Integer

        'Estrae i punti iniziali di ogni nodo
        '------------------------------------
        Dim punsel(UBound(nom3d)) As Integer

        ' Cleared first so every early exit returns an empty string.
        nodistringa = ""

        'Genera le selezioni dell'utente
        nroins = 0
        ' Keeps the strictly positive entries among the first nro3d of nom3d, in order, packed
        ' at the front. For example, nom3d=(5,0,7) with nro3d=3 gives nominser=(5,7,0) and
        ' nroins=2. nro3d must not exceed UBound(nom3d)+1.
        For i As Integer = 0 To nro3d - 1
            If nom3d(i) > 0 Then
                nroins += 1
                nominser(nroins - 1) = nom3d(i)
            End If
        Next

        '------------------------------------

        'Estrae i nodi definitivi elencati nel file
        Dim nrotut As Integer
        ' punsel is passed as the NomeNodo array for the file read, so it has the same bounds
        ' as nom3d.
        inll1_nodi_tutti(nrotut, punsel)
        ' nrotut is 0 when the file is missing, belongs to another job, has another format, or
        ' has no NumeroNodi record.
        If nrotut = 0 Then Exit Sub

        'Confronta i nodi
        Dim nstring As String, nsel As Integer

        nstring = VarieBanali.stringa_selezi_(nrotut, punsel, nroins, nominser, nsel)
        ' No match from stringa_selezi_ leaves nodistringa empty.
        If nsel = 0 Then
            Exit Sub
        End If

        '--------------------------------------------------------------------------

        'Salva la sequanza di punti selezionati
        nodistringa = nstring

    End Sub

    ''' <summary>Estrae tutti i numeri identificativi dei nodi tutti i dei nodi presenti nel file</summary>
    ''' <param name="nronod">Numero dei nodi presenti</param>
    ''' <param name="nomnod">Identificativo dei nodi da inserire se nullo si sse volevano inserire tutti.</param>
    Public Sub inll1_nodi_tutti(ByRef nronod As Integer, ByVal nomnod() As Integer)

        Dim rec As String, nomnodofas As String, formatofas As String, nomefile As String

        rec = "" : nomnodofas = "" : formatofas = ""
        nomefile = inll1_nomfil_()

        'Inizializza la variabile di ritorno
        nronod = Nothing

        'Legge il file prelevando i dati della selezione
        Try
            Using objReader As New IO.StreamReader(nomefile)
                Do While rec IsNot Nothing
                    rec = objReader.ReadLine()
                    'Se non è un record descrittivo del formato salva il record di testo, il nome del nodo e il numero
                    If VarieBanali.recordfiledatAssegna_(rec, nomnodofas, "NomeLavoro") = 1 Then GoTo 1
                    If VarieBanali.recordfiledatAssegna_(rec, formatofas, "Formato") = 1 Then GoTo 1
                    ' Unlike inll1_nodi_primo, there is no first-only guard: every NomeNodo
                    ' record is offered to nomnod.
                    If VarieBanali.recordfiledatAssegna_(rec, nronod, "NumeroNodi") = 1 Then GoTo 1
                    If VarieBanali.recordfiledatAssegna_(rec, nomnod, "NomeNodo") = 1 Then GoTo 1
1:                  Loop
            End Using
        Catch ex As Exception
            Exit Sub
        End Try

        'Controllo che sia stata effettuata una selezione dall'ultimo editing.
        If LCase(nomnodofas) <> LCase(Gestionale.ge2_dir.lavoro) Or LCase(formatofas) <> "selezione_oggetti_struttura" Then
            ' Only the count is reset on mismatch. nomnod keeps whatever was written into it,
            ' so callers must go by nronod.
            nronod = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Estrae il numero della prima asta della lista delle aste selezionate nell'ultimo editing.
    ''' </summary>
    ''' <param name="nomeprimaasta">Nome della prima asta</param>
    ''' <remarks>Se la selezione dell'assta dal punto di vista del lavoro non è riuscita, restituisce un numero nullo.</remarks>
    Public Sub inll1_aste_prima(ByRef nomeprimaasta As Integer)

        Dim rec As String, nomnodofas As String, formatofas As String, nomefile As String

        rec = "" : nomnodofas = "" : formatofas = ""
        nomefile = inll1_nomfil_()

        'Inizializza la variabile di ritorno
        nomeprimaasta = Nothing

        'Legge il file prelevando i dati della selezione
        Try
            Using objReader As New IO.StreamReader(nomefile)
                Do While rec IsNot Nothing
                    rec = objReader.ReadLine()
                    'Se non è un record descrittivo del formato salva il record di testo, il nome del nodo e il numero
                    If VarieBanali.recordfiledatAssegna_(rec, nomnodofas, "NomeLavoro") = 1 Then GoTo 1
                    If VarieBanali.recordfiledatAssegna_(rec, formatofas, "Formato") = 1 Then GoTo 1
                    ' Same first-only rule as in inll1_nodi_primo: 0 means no member has been
                    ' read yet.
                    If nomeprimaasta <> Nothing Then GoTo 1
                    If VarieBanali.recordfiledatAssegna_(rec, nomeprimaasta, "NomeAsta") = 1 Then GoTo 1
1:                  Loop
            End Using
        Catch ex As Exception
            Exit Sub
        End Try

        'Controllo che sia stata effettuata una selezione dall'ultimo editing.
        If LCase(nomnodofas) <> LCase(Gestionale.ge2_dir.lavoro) Or LCase(formatofas) <> "selezione_oggetti_struttura" Then
            ' Member reads use the same file, job check and Formato value as node reads.
            nomeprimaasta = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Estrae i nomi delle aste selezionte nell'ultimo editing. Il processo utilizza la funzione vera e propria di 
    ''' estrazione dei dati e si limita a stringare l'output.
    ''' </summary>
    ''' <param name="nro3d">Numero delle aste da inserire</param>
    ''' <param name="nom3d">Identificativo delle aste da inserire</param>
    ''' <param name="astestringa">Risulsata della funzione</param>
    ''' <remarks>Il metodo utilizza la funzione effettiva..., la funzione di inserimento e di rinumerazione utilizzano le stesse informazioni come prerequisito</remarks>
    Public Sub inll1_aste_stringa(ByVal nro3d As Integer, ByVal nom3d() As Integer, ByRef astestringa As String)

        'Numera le informazioni in ingresso
        Dim nroins As Integer, nominser(UBound(nom3d)) As Integer

        'Estrae i punti iniziali di ogni asta
        '------------------------------------
        Dim punsel(UBound(nom3d)) As Integer

        astestringa = ""

        'Genera le selezioni dell'utente
        nroins = 0
        ' Same compaction as in inll1_nodi_stringa: only entries above 0 are kept, packed at
        ' the front.
        For i As Integer = 0 To nro3d - 1
            If nom3d(i) > 0 Then
                nroins += 1
                nominser(nroins - 1) = nom3d(i)
            End If
        Next

        'Estrae le aste definitive elencate nel file
        Dim nrotut As Integer
        ' punsel receives the NomeAsta records and has the same bounds as nom3d.
        inll1_aste_tutte(nrotut, punsel)
        ' Also 0 when the file is missing or was written for another job or format.
        If nrotut = 0 Then Exit Sub

        'Confronta le aste
        Dim nstring As String, nsel As Integer

        nstring = VarieBanali.stringa_selezi_(nrotut, punsel, nroins, nominser, nsel)
        If nsel = 0 Then Exit Sub

        '--------------------------------------------------------------------------

        'Salva la sequanza di aste selezionate
        astestringa = nstring

    End Sub

    ''' <summary>Estrae i numeri identificativi delle aste tutti i presenti nel file</summary>
    ''' <param name="nroast">Numero delle aste presenti</param>
    ''' <param name="nomast">Identificativo delle aste presenti nell'ultima selezione</param>
    Public Sub inll1_aste_tutte(ByRef nroast As Integer, ByVal nomast() As Integer)

        Dim rec As String, nomnodofas As String, formatofas As String, nomefile As String

        rec = "" : nomnodofas = "" : formatofas = ""
        nomefile = inll1_nomfil_()

        'Inizializza la variabile di ritorno
        nroast = Nothing

        'Legge il file prelevando i dati della selezione
        Try
            Using objReader As New IO.StreamReader(nomefile)
                Do While rec IsNot Nothing
                    rec = objReader.ReadLine()
                    'Se non è un record descrittivo del formato salva il record di testo, il nome del nodo e il numero
                    If VarieBanali.recordfiledatAssegna_(rec, nomnodofas, "NomeLavoro") = 1 Then GoTo 1
                    If VarieBanali.recordfiledatAssegna_(rec, formatofas, "Formato") = 1 Then GoTo 1
                    ' The count comes from NumeroAste; nroast stays 0 if that record is
                    ' absent.
                    If VarieBanali.recordfiledatAssegna_(rec, nroast, "NumeroAste") = 1 Then GoTo 1
                    If VarieBanali.recordfiledatAssegna_(rec, nomast, "NomeAsta") = 1 Then GoTo 1
1:                  Loop
            End Using
        Catch ex As Exception
            Exit Sub
        End Try

        'Controllo che sia stata effettuata una selezione dall'ultimo editing.
        If LCase(nomnodofas) <> LCase(Gestionale.ge2_dir.lavoro) Or LCase(formatofas) <> "selezione_oggetti_struttura" Then
            ' As in inll1_nodi_tutti, only the count is reset; nomast is not cleared.
            nroast = Nothing
        End If

    End Sub

End Module

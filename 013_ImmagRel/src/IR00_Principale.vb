' Manages the images attached to a report for a calling program, driven by an input file in the
' temporary folder and a persistent output file in the RelSup subfolder of the working folder. On
' load it reads the input (caller, field names, naming prefix, action code, new image), then reads
' the output file into the shared IR02_Module1 arrays. Next it drops entries whose image file has
' disappeared, renames the remaining files to match their position, and may append the new image.
' It then either ends or shows the list, fields and picture. While shown, a timer reloads the
' output file when another process rewrites it.
Imports System
Imports System.IO.File
Imports ImmagRel.VarBan.VarieBanali
Imports System.Windows.Forms
Imports ste = ImmagRel.IR02_Module1

Imports gest = p_gest.gest
Imports Microsoft.VisualBasic

Public Class IR00_Principale


    Private Sub IR00_Principale_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim ritorno As Integer
        Dim dummy_i As Integer
        Dim primoelemento_combo As Integer

        Dim cndDB As String = ""        'condizioni sugli elementi da prendere

        ' The command line is kept in the module because both the compile-condition check and the
        ' default folder setup read it.
        ste.DatiCnd = Command$() 'condiz. per il tipo di avviamento solo compilazione condizionale

        ' The beta-test marker is shown only when parametricompilazione accepts the protection,
        ' debug and command-line values.
        betatest_c.Visible = Compilare_cond.parametricompilazione(ste.parprote, ste.pardebug, ste.DatiCnd)

        'definizione valore variabilii generali
        If gest.Gestionale.ge3_DefinisciGenerali("IMMAGINI PER RELAZIONE", "IR", "17") = 0 Then End

        'definisce e crea e cartelle del lavoro in corso e della temporanea
        gest.Gestionale.ge3_DefinisciCartelleDefault(ste.DatiCnd, ritorno)
        ' A zero result ends the whole application, since every later path is built from dirlav
        ' and dirTem.
        If ritorno = 0 Then End

        Text = gest.Gestionale.ge3_intestazioneprogramma_(gest.Gestionale.ge2_dir.dirlav, "", False)

        'carica logo di default
        If Dir((gest.Gestionale.ge2_dir.dirTem & "\" & IR02_Module1.INP_NOMEFILEIMMATTESA)) = "" Then
            ' The picture box's design-time image is written once to the temporary folder. It is
            ' the placeholder that carica_immagine loads whenever no list row is selected.
            Using attesa As New IO.FileStream(gest.Gestionale.ge2_dir.dirTem & "\" & IR02_Module1.INP_NOMEFILEIMMATTESA, IO.FileMode.Create)
                pb_immagine.Image.Save(attesa, pb_immagine.Image.RawFormat)
            End Using
        End If

        'input per relazione : proveniente dal programma chiamante oppure vuoto

        'legge dati per relazione : proveniente dal programma chiamante
        Call leggi_dati_inp(ritorno)
        ' The input must be read first, because the output file name, naming prefix, extension and
        ' field names all come from it.
        If ritorno = 0 Then End

        'legge dati per output : file dati esistente oppure vuoto
        Call leggi_dati_out(ritorno)
        ' Reading the output needs inp_nomecampo from the input, because field records are matched
        ' by field name.
        If ritorno = 0 Then End

        'controlla validita output (file esistenti e file errati) e rinomina al volo
        Call controlla_dati(ritorno)

        'errori riscontrati ?
        If ritorno = 0 Then End

        'processa i file sulla base di cosafare
        If IR02_Module1.inp_cosafare = 0 Or IR02_Module1.inp_cosafare = 2 Then
            'aggiunge immagine file in input
            Call aggiungi_dato_campo(dummy_i)
            ' The new image is persisted only when the copy and the count increment both returned
            ' 1. Otherwise the output file is left untouched.
            If dummy_i = 1 Then
                'scrive dati per output : file dati esistente oppure vuoto
                Call scrivi_dati_out(ritorno)
                If ritorno = 0 Then End
            End If
        End If

        ' Code 0 is a silent append and exit, and code 1 only opens the viewer at the first image.
        ' Any other code has already appended and opens at the last image, the one just added.
        If IR02_Module1.inp_cosafare = 0 Then
            End
        ElseIf IR02_Module1.inp_cosafare = 1 Then
            ' The timer starts only in the interactive cases, so changes made to the output file
            ' by other runs get picked up.
            Timer1.Enabled = True
            primoelemento_combo = 0 'primo campo
        Else
            Timer1.Enabled = True
            ' With three images after the append, this selects index 2. If the count is zero the
            ' value is -1, which gives no selection.
            primoelemento_combo = IR02_Module1.out_numeroimmagini - 1 'ultimo campo
        End If

        ' The order matters: the file list sets SelectedIndex, and both the field panel and the
        ' image read that index.
        Call aggiorna_pannello_solounavolta()

        'carica il pannello con le informazioni
        Call aggiorna_pannello_nomifile(primoelemento_combo)
        Call aggiorna_pannello_campi()
        Call carica_immagine()


    End Sub


    ''' <summary>
    ''' Rows are changed by user clicks and by code. While aggiorna_pannello_nomifile rebuilds the
    ''' list, disattivaclick is 1 so these refreshes are skipped.
    ''' </summary>
    Private Sub lb_nomifileimmagini_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lb_nomifileimmagini.SelectedIndexChanged

        If IR02_Module1.disattivaclick = 1 Then Exit Sub

        Call aggiorna_pannello_campi()
        Call carica_immagine()

    End Sub

    ''' <summary>
    ''' The default -2 means the current list selection. Any negative index, such as -1 from the
    ''' delete button, shows the placeholder image from the temporary folder.
    ''' </summary>
    Public Sub carica_immagine(Optional ByVal punimm As Integer = -2)

        Dim mystream As IO.FileStream

        If punimm = -2 Then punimm = lb_nomifileimmagini.SelectedIndex

        If punimm < 0 Then
            mystream = New System.IO.FileStream(gest.Gestionale.ge2_dir.dirTem & "\" & IR02_Module1.INP_NOMEFILEIMMATTESA, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Else
            ' A non-negative index is turned into its positional file name under RelSup. It is not
            ' read from out_nomefileimmagine.
            mystream = New System.IO.FileStream(nomefileimmaginecompleto_(punimm), System.IO.FileMode.Open, System.IO.FileAccess.Read)
        End If
        pb_immagine.Image = Image.FromStream(mystream)
        mystream.Close()
    End Sub

    ''' <summary>
    ''' Lists one line per input field for the selected image, padding the names so the colons line
    ''' up. With fields "Via" and "Comune", "Via" gets three spaces of padding and becomes "Via    :
    ''' value".
    ''' </summary>
    Public Sub aggiorna_pannello_campi()
        Dim indice, lunmaxcampi, punimm As Integer

        punimm = lb_nomifileimmagini.SelectedIndex
        lunmaxcampi = 0

        ' With no selection the panel is just emptied, so out_datocampo is never indexed with -1.
        If punimm < 0 Then
            lb_campi.Items.Clear()
            Exit Sub
        End If

        'ricerca nome campo piu' lungo
        For indice = 0 To IR02_Module1.inp_numerocampi - 1
            If lunmaxcampi < IR02_Module1.inp_nomecampo(indice).Length Then lunmaxcampi = IR02_Module1.inp_nomecampo(indice).Length
        Next

        lb_campi.Items.Clear()
        For indice = 0 To IR02_Module1.inp_numerocampi - 1
            lb_campi.Items.Add(IR02_Module1.inp_nomecampo(indice) & Space(lunmaxcampi - IR02_Module1.inp_nomecampo(indice).Length) & " : " & IR02_Module1.out_datocampo(punimm, indice))
        Next

    End Sub
    Public Sub aggiorna_pannello_solounavolta()
        lbl_descrizione.Text = IR02_Module1.inp_programmaorigine
    End Sub

    ''' <summary>
    ''' Rebuilds the file list from the output arrays and selects punimm, clamped to the last row.
    ''' Deleting row 2 of 3 passes the old index 2, and after compaction Math.Min(2, 1) selects row
    ''' 1.
    ''' </summary>
    Public Sub aggiorna_pannello_nomifile(ByVal punimm As Integer)

        Dim dest As String
        Dim indice As Integer

        punimm = Math.Min(punimm, IR02_Module1.out_numeroimmagini - 1)

        ' Clearing and refilling the list raises SelectedIndexChanged. The flag makes the handler
        ' return until the final selection is set.
        IR02_Module1.disattivaclick = 1
        lb_nomifileimmagini.Items.Clear()

        For indice = 0 To IR02_Module1.out_numeroimmagini - 1
            ' Each row shows the positional file name, without its path, followed by the stored
            ' save date as day/month/year hours:minutes.
            dest = Format(data_trasforma_in_date_(IR02_Module1.out_datasalvataggio(indice)), "dd/MM/yyyy HH:mm")
            dest = nomefileimmaginecompleto_(indice, 1) & "   |   " & dest
            lb_nomifileimmagini.Items.Add(dest)
        Next

        lb_nomifileimmagini.SelectedIndex = punimm
        IR02_Module1.disattivaclick = 0
    End Sub

    'aggiunge una immagine ai dati gia esistenti, la inserisce sempre in fondo
    Public Sub aggiungi_dato_campo(ByRef ritorno As Integer)

        Dim indice As Integer

        ritorno = 1

        Call CopiaFile( _
                gest.Gestionale.ge2_dir.dirTem & "\" & IR02_Module1.inp_nomefileimmagine, _
                nomefileimmaginecompleto_(IR02_Module1.out_numeroimmagini), _
                ritorno, 1)
        If ritorno = 0 Then Exit Sub

        'aggiorna numero immagini
        ritorno = incrIndice_(IR02_Module1.out_numeroimmagini, IR02_Module1.IR30_NROIMMAGINIMAX, "immagini per relazione", 1, 0)
        If ritorno = 0 Then Exit Sub

        'aggiorna elenco nomi file e date in entrata
        IR02_Module1.out_nomefileimmagine(IR02_Module1.out_numeroimmagini - 1) = nomefileimmaginecompleto_(IR02_Module1.out_numeroimmagini - 1, 1)
        IR02_Module1.out_datasalvataggio(IR02_Module1.out_numeroimmagini - 1) = IR02_Module1.inp_datasalvataggio

        For indice = 0 To IR02_Module1.inp_numerocampi - 1
            IR02_Module1.out_datocampo(IR02_Module1.out_numeroimmagini - 1, indice) = IR02_Module1.inp_datocampo(indice)
        Next

    End Sub

    ''' <summary>
    ''' Keeps the output arrays consistent with the disk. Entries whose file no longer exists are
    ''' removed, and the survivors' files are renamed to match their new positions. The output file
    ''' is rewritten only when at least one file was missing.
    ''' </summary>
    Public Sub controlla_dati(ByRef ritorno As Integer)

        Dim indice, cont, contcampi As Integer
        Dim itrovatotutti As Integer
        ' The array declaration gives upper bound IR30_NROIMMAGINIMAX, so there is one flag per
        ' possible image slot.
        Dim trovato(IR02_Module1.IR30_NROIMMAGINIMAX) As Integer

        itrovatotutti = 0
        ritorno = 1

        'controlla le immagini che non esistono
        For indice = 0 To IR02_Module1.out_numeroimmagini - 1
            If Dir(nomefileimmaginecompleto_(indice), FileAttribute.Normal) = "" Then
                trovato(indice) = 0
                itrovatotutti = 1
            Else
                trovato(indice) = 1
            End If
        Next

        ' When every file exists, nothing is compacted, renamed or rewritten.
        If itrovatotutti = 0 Then Exit Sub

        'elimina immagini eventualmente mancanti
        indice = 0
        ' On a missing entry, every later entry (name, date, flag and all fields) shifts down one
        ' slot and the count shrinks. The index is not advanced, so the entry that moved into this
        ' slot is checked next. For example, flags 1,0,1 become 1,1 with a count of 2.
        While indice <= IR02_Module1.out_numeroimmagini - 1
            If trovato(indice) = 0 Then
                For cont = indice To IR02_Module1.out_numeroimmagini - 2
                    IR02_Module1.out_nomefileimmagine(cont) = IR02_Module1.out_nomefileimmagine(cont + 1)
                    IR02_Module1.out_datasalvataggio(cont) = IR02_Module1.out_datasalvataggio(cont + 1)
                    trovato(cont) = trovato(cont + 1)
                    For contcampi = 0 To IR02_Module1.inp_numerocampi - 1
                        IR02_Module1.out_datocampo(cont, contcampi) = IR02_Module1.out_datocampo(cont + 1, contcampi)
                    Next
                Next
                IR02_Module1.out_numeroimmagini = IR02_Module1.out_numeroimmagini - 1
            Else
                ' Only an existing entry advances the index. This keeps the loop from skipping two
                ' consecutive missing entries.
                indice = indice + 1
            End If
        End While

        'controlla che il nome del file sia consono alla sua posizione, se non lo rinomina
        For indice = 0 To IR02_Module1.out_numeroimmagini - 1
            ' After a shift, a stored name can differ from the name for its new slot, for example
            ' prefix02 now sitting at index 1. The comparison ignores case because
            ' nomefileimmaginecompleto_ always lowercases.
            If LCase(nomefileimmaginecompleto_(indice)) <> LCase(gest.Gestionale.ge2_dir.dirlav & "\RelSup\" & IR02_Module1.out_nomefileimmagine(indice)) Then
                Call RinominaFile( _
                        gest.Gestionale.ge2_dir.dirlav & "\RelSup\" & IR02_Module1.out_nomefileimmagine(indice), _
                        nomefileimmaginecompleto_(indice), _
                        ritorno, 1)
                If ritorno = 0 Then Exit Sub
                ' The stored name is updated only after the rename succeeds, so the arrays never
                ' point at a file that was not moved.
                IR02_Module1.out_nomefileimmagine(indice) = nomefileimmaginecompleto_(indice, 1)
            End If
        Next

        'fuori controllo potrebbe essere ritornato perche riscriva out
        Call scrivi_dati_out(ritorno)
        If ritorno = 0 Then Exit Sub

    End Sub

    ''' <summary>
    ''' Writes the whole output file: a header line, the caller's program and description, the image
    ''' count, then each image's name, date and one record per field. Each per-image key ends with
    ''' Str(index), so image 0 is stored as "NomeFileImmagine 0" with Str's leading space.
    ''' </summary>
    Public Sub scrivi_dati_out(ByRef ritorno As Integer)

        Dim cont, indicecampo As Integer
        Dim percorso As String

        percorso = nomefileoutputcompleto_()
        ritorno = 1

        Try
            Using fileout As New System.IO.StreamWriter(percorso)
                With fileout
                    'scrive il programma sorgente per  valutare la congruenza
                    .WriteLine(varieGest_cond.vg4_salvaFilePrimaRiga_("file_output_per_relazione", "non_presente", 0))
                    SalvaDatoFile(fileout, IR02_Module1.inp_programmaorigine, "programmaorigine", "")
                    SalvaDatoFile(fileout, IR02_Module1.inp_descrizioneorigine, "descrizioneorigine", "")

                    SalvaDatoFile(fileout, IR02_Module1.out_numeroimmagini, "NumeroImmagini", "")

                    For cont = 0 To IR02_Module1.out_numeroimmagini - 1
                        SalvaDatoFile(fileout, IR02_Module1.out_nomefileimmagine(cont), "NomeFileImmagine" & Str(cont), "")
                        SalvaDatoFile(fileout, IR02_Module1.out_datasalvataggio(cont), "DataSalvataggio" & Str(cont), "")
                        With fileout
                            For indicecampo = 0 To IR02_Module1.inp_numerocampi - 1
                                SalvaDatoFile(fileout, IR02_Module1.out_datocampo(cont, indicecampo), IR02_Module1.inp_nomecampo(indicecampo) & Str(cont), "")
                            Next
                        End With
                    Next
                    .Close()
                End With
            End Using
        Catch eccez As Exception
            MsgBox("Errore in scrittura del file " & percorso & vbCr & "Messaggio: " & eccez.Message, MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End Try

        'memorizza data e ora file output per successiva verifica
        IR02_Module1.out_filrep_datifile = My.Computer.FileSystem.GetFileInfo(percorso)
        ' Only the millisecond part of LastWriteTime is kept, and the timer compares only that
        ' part.
        IR02_Module1.out_filrep_millisecondi = IR02_Module1.out_filrep_datifile.LastWriteTime.Millisecond


    End Sub

    ''' <summary>
    ''' Loads the output file into the shared arrays. Each line is tried against the keys in a fixed
    ''' order, and the first helper that returns 1 consumes the line.
    ''' </summary>
    Public Sub leggi_dati_out(ByRef ritorno As Integer)

        Dim valoreApp As String = ""
        Dim stringarecord As String = ""
        Dim numero As Integer
        Dim NumeroImmaginec(10) As Integer
        Dim percorso As String = nomefileoutputcompleto_()

        ritorno = 1
        ' -1 tells the timer there is no loaded file to watch. If the file does not exist the
        ' value stays -1 with a count of zero.
        IR02_Module1.out_filrep_millisecondi = -1

        If Dir(percorso, FileAttribute.Normal) = "" Then
            IR02_Module1.out_numeroimmagini = 0
            Exit Sub
        End If

        Try
            Using filedati As IO.StreamReader = New IO.StreamReader(percorso)

                Do While Not stringarecord Is Nothing
                    stringarecord = filedati.ReadLine()
                    If recordfiledatAssegna_(stringarecord, IR02_Module1.out_numeroimmagini, "NumeroImmagini") = 1 Then
                    Else
                        If recordfiledatAssegna_(stringarecord, IR02_Module1.out_nomefileimmagine, "NomeFileImmagine") = 1 Then
                        Else
                            If recordfiledatAssegna_(stringarecord, IR02_Module1.out_datasalvataggio, "DataSalvataggio") = 1 Then
                            Else
                                For numero = 0 To IR02_Module1.inp_numerocampi - 1
                                    ' Field records are matched by field name. The image index
                                    ' comes from NumeroImmaginec(0), as filled by recordfiledati,
                                    ' and selects the row of out_datocampo to store into.
                                    If recordfiledati(stringarecord, IR02_Module1.inp_nomecampo(numero), valoreApp, NumeroImmaginec) = 1 Then
                                        IR02_Module1.out_datocampo(NumeroImmaginec(0), numero) = valoreApp
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                Loop

            End Using
        Catch eccez As Exception
            MsgBox("Errore in lettura del file " & percorso & vbCr & "Messaggio: " & eccez.Message, MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End Try

        'memorizza data e ora file output per successiva verifica
        IR02_Module1.out_filrep_datifile = My.Computer.FileSystem.GetFileInfo(percorso)
        IR02_Module1.out_filrep_millisecondi = IR02_Module1.out_filrep_datifile.LastWriteTime.Millisecond


    End Sub


    ''' <summary>
    ''' Reads the caller's input file from the temporary folder. If the file is missing, the reader
    ''' throws, the user sees the message and a zero result ends the application in Load.
    ''' </summary>
    Public Sub leggi_dati_inp(ByRef ritorno As Integer)
        Dim percorso As String = nomefileinputcompleto_()
        Dim stringarecord As String = ""

        ritorno = 1
        Try
            Using filedati As IO.StreamReader = New IO.StreamReader(percorso)

                Do While Not stringarecord Is Nothing
                    stringarecord = filedati.ReadLine()

                    ' Each line is offered to one key after another until one assignment returns
                    ' 1. Lines that match no key are ignored.
                    If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_programmaorigine, "programmaorigine") = 1 Then
                    Else
                        If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_descrizioneorigine, "descrizioneorigine") = 1 Then
                        Else
                            If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_nomefileoutput, "NomeFileOutput") = 1 Then
                            Else
                                If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_datasalvataggio, "DataSalvataggio") = 1 Then
                                Else
                                    If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_cosafare, "cosafare") = 1 Then
                                    Else
                                        If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_estensionefileimmagine, "estensionefileimmagine") = 1 Then
                                        Else
                                            If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_nomefileimmagine, "NomeFileImmagine") = 1 Then
                                            Else
                                                If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_nomematrice, "NomeMatrice") = 1 Then
                                                Else
                                                    If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_numerocampi, "numerocampi") = 1 Then
                                                    Else
                                                        If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_nomecampo, "nomecampo") = 1 Then
                                                        Else
                                                            If recordfiledatAssegna_(stringarecord, IR02_Module1.inp_datocampo, "datocampo") = 1 Then
                                                            Else
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Loop
            End Using
        Catch eccez As Exception
            MsgBox("Errore in lettura del file " & percorso & vbCr & "Messaggio: " & eccez.Message, MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
        End Try

    End Sub

    'compone in stringa il nome file di una immagine
    Public Function nomefileimmaginecompleto_(ByVal punimm As Integer, Optional ByVal senzapath As Integer = 0) As String

        Dim nomefile As String

        nomefile = IR02_Module1.inp_nomematrice
        If punimm < 10 Then
            nomefile = nomefile & "0" & punimm
        Else
            nomefile = nomefile & punimm
        End If
        nomefile = LCase(nomefile & "." & IR02_Module1.inp_estensionefileimmagine)
        If senzapath = 0 Then nomefile = gest.Gestionale.ge2_dir.dirlav & "\RelSup\" & nomefile
        nomefileimmaginecompleto_ = nomefile

    End Function

    ''' <summary>
    ''' The result has the same lowercased prefix-and-extension form, placed in the temporary
    ''' folder.
    ''' </summary>
    Public Function nomefileimmag_temp_completo_() As String

        Dim nomefile As String

        nomefile = IR02_Module1.OUT_NOMEFILEIMMTEMP
        nomefile = LCase(nomefile & "." & IR02_Module1.inp_estensionefileimmagine)
        nomefile = gest.Gestionale.ge2_dir.dirTem & "\" & nomefile
        nomefileimmag_temp_completo_ = nomefile
    End Function

    'compone in stringa il nome file di input e ritorna il nome con path
    Public Function nomefileinputcompleto_() As String
        nomefileinputcompleto_ = gest.Gestionale.ge2_dir.dirTem & "\" & IR02_Module1.INP_NOMEFILEINP
    End Function

    ''' <summary>
    ''' The output file always sits in the RelSup subfolder, under the name supplied by the input
    ''' file.
    ''' </summary>
    Public Function nomefileoutputcompleto_() As String
        nomefileoutputcompleto_ = gest.Gestionale.ge2_dir.dirlav & "\RelSup\" & IR02_Module1.inp_nomefileoutput
    End Function

    Private Sub bt_elimina_immagine_Click(sender As System.Object, e As System.EventArgs) Handles bt_elimina_immagine.Click
        Dim ritorno As Integer
        Dim nomefile As String
        If lb_nomifileimmagini.SelectedIndex >= 0 Then

            nomefile = nomefileimmaginecompleto_(lb_nomifileimmagini.SelectedIndex, 0)
            ' The picture box is switched to the placeholder before the selected image file is
            ' deleted.
            Call carica_immagine(-1) 'carica il file prottazione
            eliminaFile(nomefile, ritorno, 1)
            If ritorno = 0 Then Exit Sub
            ' controlla_dati now finds the deleted file missing, compacts the arrays, renames the
            ' later files and rewrites the output.
            Call controlla_dati(ritorno)
            If ritorno = 0 Then Exit Sub
            ' The list still holds the old selection index here, and aggiorna_pannello_nomifile
            ' clamps it to the new count.
            Call aggiorna_pannello_nomifile(lb_nomifileimmagini.SelectedIndex)
            Call aggiorna_pannello_campi()
            Call carica_immagine()
        End If

    End Sub

    Private Sub bt_sposta_su_Click(sender As System.Object, e As System.EventArgs) Handles bt_sposta_su.Click
        ' The selected index is forwarded with 1 for the up button and 0 for the down button.
        scambia_posizone(lb_nomifileimmagini.SelectedIndex, 1, 0)
    End Sub

    Private Sub bt_sposta_giu_Click(sender As System.Object, e As System.EventArgs) Handles bt_sposta_giu.Click
        scambia_posizone(lb_nomifileimmagini.SelectedIndex, 0, 0)
    End Sub

    ''' <summary>
    ''' Polls the output file and reloads it when its last-write millisecond differs from the
    ''' recorded one. A change must still be seen on a second tick before the reload happens.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim ritorno As Integer
        Dim percorso As String
        percorso = nomefileoutputcompleto_()

        ' Nothing is watched while no output file has been loaded or written (marker -1), or when
        ' the file is absent.
        If IR02_Module1.out_filrep_millisecondi = -1 Or Dir(percorso, FileAttribute.Normal) = "" Then Exit Sub

        IR02_Module1.out_filrep_datifile = My.Computer.FileSystem.GetFileInfo(percorso)
        If IR02_Module1.out_filrep_millisecondi <> IR02_Module1.out_filrep_datifile.LastWriteTime.Millisecond Then
            ' The first tick that sees a difference only sets the flag. The reload happens on a
            ' later tick while the difference persists, and the flag is cleared only by that
            ' reload.
            If IR02_Module1.out_filrep_secondogiro = 1 Then
                IR02_Module1.out_filrep_secondogiro = 0
                ' leggi_dati_out records the new millisecond, so the same change does not trigger
                ' again. The list then selects the last image.
                Call leggi_dati_out(ritorno)
                If ritorno = 0 Then End
                Call aggiorna_pannello_nomifile(IR02_Module1.out_numeroimmagini - 1)
                Call aggiorna_pannello_campi()
                Call carica_immagine()

            Else
                IR02_Module1.out_filrep_secondogiro = 1
            End If
        End If

    End Sub
End Class

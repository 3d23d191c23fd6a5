''' <summary>
''' Variabili globali del programma IMMAGINI PER RELAZIONE: i dati in ingresso scritti dal
''' programma chiamante nel file INP_NOMEFILEINP della cartella temporanea (un'immagine con i suoi
''' campi) e l'elenco delle immagini della relazione, letto e scritto nel file inp_nomefileoutput
''' della cartella RelSup del lavoro.
''' </summary>
Module IR02_Module1

    Public parprote As Integer
    Public pardebug As Integer
    Public DatiCnd As String

    Public Const IR30_NROIMMAGINIMAX As Integer = 50            'come il massimo di incrIndice_
    Public Const IR30_NROCAMPIMAX As Integer = 50

    Public Const INP_NOMEFILEINP As String = "ir_input.tmp"           'file dati dal programma chiamante
    Public Const INP_NOMEFILEIMMATTESA As String = "ir_attesa.png"    'immagine di attesa
    Public Const OUT_NOMEFILEIMMTEMP As String = "ir_immtemp"         'nome temporaneo (senza estensione)

    Public disattivaclick As Integer = 1

    '
    ' dati in ingresso
    '
    Public inp_programmaorigine As String = ""
    Public inp_descrizioneorigine As String = ""
    Public inp_nomefileoutput As String = ""
    Public inp_datasalvataggio As String = ""
    ''' <summary>
    ''' 0 aggiunge l'immagine ed esce, 1 mostra le immagini dalla prima, 2 aggiunge l'immagine e la
    ''' mostra.
    ''' </summary>
    Public inp_cosafare As Integer
    Public inp_estensionefileimmagine As String = ""
    Public inp_nomefileimmagine As String = ""
    Public inp_nomematrice As String = ""
    Public inp_numerocampi As Integer
    Public inp_nomecampo(IR30_NROCAMPIMAX) As String
    Public inp_datocampo(IR30_NROCAMPIMAX) As String

    '
    ' immagini della relazione
    '
    Public out_numeroimmagini As Integer
    Public out_nomefileimmagine(IR30_NROIMMAGINIMAX) As String
    Public out_datasalvataggio(IR30_NROIMMAGINIMAX) As String
    Public out_datocampo(IR30_NROIMMAGINIMAX, IR30_NROCAMPIMAX) As String

    '
    ' controllo del file dati scritto da altri
    '
    Public out_filrep_datifile As System.IO.FileInfo
    Public out_filrep_millisecondi As Integer = -1
    Public out_filrep_secondogiro As Integer

End Module

''' <summary>
''' Dati condivisi dal pannello finMat e dal programma che lo ospita: il programma imposta dt e i
''' nomi dei file prima di mostrare il pannello e legge accettato dopo la chiusura.
''' </summary>
Public Module Module1
    Public dt As New p_calsez.materialiCA08_funzioniedati.materiali08_dati  'materiali in modifica
    Public nomefilMB As String = ""         'file dei materiali base (IMPOSTA DA MATERIALI-BASE)
    Public nomefileL As String = ""         'file dei materiali del lavoro
    Public nomefileC As String = ""         'file dei materiali personalizzati per i nuovi lavori
    Public primaRigaSF As String = ""       'prima riga dei file salvati
    Public accettato As Integer = 1         'il pannello e' stato chiuso con OK (1) o ANNULLA (0)
End Module

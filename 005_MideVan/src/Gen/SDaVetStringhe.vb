''' <summary>
''' Vettore di stringhe (per esempio di nomi di file) a cui si aggiungono valori in coda e da cui
''' si tolgono per posizione o dalla coda.
''' </summary>
<Serializable()>
Public Class SDaVetStringhe
    Inherits SDaTVector(Of String)

    ''' <summary>Aggiunge la stringa in coda.</summary>
    Public Sub Aggiungi(ByVal s As String)
        Add(s)
    End Sub

    ''' <summary>Toglie l'ultima stringa, se ce n'è.</summary>
    Public Sub Rimuovi()
        If Numero > 0 Then Elimina(Numero - 1)
    End Sub

End Class

''' <summary>
''' Esempi di lettura del test di Markland sotto il nome che usa il vecchio gestore del tasto della
''' finestra delle giaciture: è la stessa finestra di EsTestMarkland.
''' </summary>
Public Class Form7
    Inherits EsTestMarkland
End Class

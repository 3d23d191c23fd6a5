Public Class SR20_struttura
End Class

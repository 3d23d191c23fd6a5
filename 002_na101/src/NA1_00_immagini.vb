Public Class NA1_00_immagini
End Class

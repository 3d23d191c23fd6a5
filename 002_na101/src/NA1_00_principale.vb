Public Class NA1_00_principale
End Class

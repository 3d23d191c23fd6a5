Public Class NA1_00_verifiche
End Class

Partial Class Principale
    Public Sub CadDisegnaTutto(ByVal o As Boolean)
    End Sub
    Public Sub CadEvidenzia(ByVal o As Boolean)
    End Sub
End Class

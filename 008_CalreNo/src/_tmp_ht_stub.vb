Namespace Global.MideVan.ProGeo
    Public Class ModCedoGran
        Public Enum ModMetodo
            metBurland
            metSchmert
        End Enum
    End Class
    Public Class ModPaliSol
    End Class
    Public Class ModIperFond
    End Class
    Public Class ModPortaPal
    End Class
    Public Class ModSuperFond
    End Class
End Namespace
Public Class Principale
    Inherits Form
End Class

Public Class DPsuggerimenti
    Inherits Form
    Public FormDPutente As DPutente
End Class
Public Class DP_info_medlegg
    Inherits Form
End Class
Public Class Suggerimenti_liq
    Inherits Form
End Class

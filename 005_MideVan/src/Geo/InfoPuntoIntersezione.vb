''' <summary>
''' Punto d'intersezione tra due linee.
''' </summary>
<Serializable()> _
Public Class InfoPuntoIntersezione
End Class

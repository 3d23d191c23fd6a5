''' <summary>
''' Punto d'intersezione tra due linee con gli indici dei tratti che lo generano e la posizione
''' (parametro) lungo ciascun tratto.
''' </summary>
<Serializable()> _
Public Class InfoPuntoIntersezione
  Public Property Punto As G2dPunto
  Public Property IndiceTratto1 As Integer = -1
  Public Property IndiceTratto2 As Integer = -1
  Public Property Parametro1 As Double
  Public Property Parametro2 As Double
End Class

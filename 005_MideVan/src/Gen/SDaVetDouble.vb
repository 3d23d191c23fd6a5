''' <summary>
''' Vettore di numeri reali (per esempio le ascisse o i valori di una serie) a cui si aggiungono
''' valori in coda.
''' </summary>
<Serializable()>
Public Class SDaVetDouble
    Inherits SDaTVector(Of Double)

    ''' <summary>Aggiunge il valore in coda.</summary>
    Public Sub Aggiungi(ByVal v As Double)
        Add(v)
    End Sub

    ''' <summary>Valore di posizione i.</summary>
    Public Function Elemento(ByVal i As Integer) As Double
        Return Me(i)
    End Function

End Class

''' <summary>
''' Vettore di oggetti che si riempie accodando (Aggiungi) e si legge per posizione: è un
''' <see cref="SDaTVector(Of T)"/> usato come memoria tampone di elementi ordinati.
''' </summary>
<Serializable()> _
Public Class SDaTBuffer(Of T)
    Inherits SDaTVector(Of T)

    ''' <summary>Buffer vuoto.</summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Buffer vuoto che si prevede di riempire con n elementi (la capacità non cambia il numero
    ''' degli elementi, che resta zero).
    ''' </summary>
    Public Sub New(ByVal n As Integer)
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Numero degli elementi; assegnarlo accorcia il buffer o lo allunga con elementi al valore
    ''' predefinito di T (Nothing per i riferimenti), come fa Imposta di EstPlintiDatiPlintoQuadrato.
    ''' </summary>
    Public Shadows Property Numero() As Integer
        Get
            Return MyBase.Numero
        End Get
        Set(ByVal value As Integer)
            While MyBase.Numero > Math.Max(value, 0)
                MyBase.Elimina(MyBase.Numero - 1)
            End While
            While MyBase.Numero < value
                MyBase.Inserisci(Nothing, MyBase.Numero)
            End While
        End Set
    End Property

    ''' <summary>Accoda l'elemento v.</summary>
    Public Sub Aggiungi(ByVal v As T)
        MyBase.Inserisci(v, MyBase.Numero)
    End Sub

End Class

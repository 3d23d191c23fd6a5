Public Interface IGeoProvaSPT

    ''' <summary>
    ''' Quota z della lettura i (le quote decrescono con l'indice, dall'alto verso il basso).
    ''' </summary>
    Default ReadOnly Property Elemento(ByVal i As Integer) As Double
    ''' <summary>
    ''' Strumento con cui è stata eseguita la prova.
    ''' </summary>
    ReadOnly Property DatiStrumento() As GeoDatiStrumentoSpt

    Property N1(ByVal i As Integer) As Double
    Property N2(ByVal i As Integer) As Double
    Property N3(ByVal i As Integer) As Double
    ''' <summary>
    ''' Results come back through the ByRef i0 and i1 together with the Boolean return.
    ''' i0 is the last reading at or above z and i1 the first at or below it (the same reading
    ''' when one lies exactly at z, -1 where there is none); True when both exist.
    ''' </summary>
    Function TrovaIntervallo(ByVal z As Double, ByRef i0 As Integer, ByRef i1 As Integer) As Boolean

End Interface

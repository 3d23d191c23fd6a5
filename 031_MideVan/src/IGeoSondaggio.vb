''' <summary>
''' Two indexed lists, GeoTerreno entries and GeoFluido entries, each with a string id per index and
''' a count.
''' </summary>
Public Interface IGeoSondaggio

    Function StratoInd(ByVal i As Integer) As GeoTerreno
    Function IdStratoInd(ByVal i As Integer) As String
    Function NumeroStrati() As Integer

    Function FaldaInd(ByVal i As Integer) As GeoFluido
    Function IdFaldaInd(ByVal i As Integer) As String
    Function NumeroFalde() As Integer

End Interface

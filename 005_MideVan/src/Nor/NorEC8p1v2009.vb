''' <summary>
''' EN 1998-1 (Eurocodice 8 parte 1, 2009): tipi di spettro e categorie di suolo, coefficiente
''' del suolo S (tab. 3.2 e 3.3).
''' </summary>
Public Module NorEC8p1v2009

    Public Enum TipoSpettro
        Tipo1 = 0
        Tipo2 = 1
    End Enum

    Public Enum CategoriaSuolo
        A = 0
        B = 1
        C = 2
        D = 3
        E = 4
    End Enum

    ''' <summary>Coefficiente del suolo S per il tipo di spettro e la categoria di suolo.</summary>
    Public Function CoefficienteTerreno(ByVal t As TipoSpettro, ByVal c As CategoriaSuolo) As Double
        Dim s1() As Double = {1.0, 1.2, 1.15, 1.35, 1.4}
        Dim s2() As Double = {1.0, 1.35, 1.5, 1.8, 1.6}
        Return If(t = TipoSpettro.Tipo2, s2(c), s1(c))
    End Function

End Module

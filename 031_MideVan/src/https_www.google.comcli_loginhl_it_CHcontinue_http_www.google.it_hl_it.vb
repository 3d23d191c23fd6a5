''' <summary> Interfaccia della classe delle caratteristiche geometriche e fisiche
''' di un carico esterno </summary>
Public Interface IGeoFondSup
    ''' <summary>
    ''' Centro is the only member every surface footing must provide.
    ''' </summary>
    ReadOnly Property Centro As G3dPunto
End Interface

''' <summary> Interfaccia della classe dei carichi esterni
''' inclinati</summary>
Public Interface IGeoFondSupInclinata
    Inherits IGeoFondSup
    ''' <summary>
    ''' Rotation is described by an axis together with an angle about it.
    ''' </summary>
    ReadOnly Property AsseRotazione As G2d.AsseCartesiano
    ReadOnly Property AngoloRotazione As Double
End Interface

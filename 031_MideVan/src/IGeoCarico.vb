''' <summary> Interfaccia della classe delle caratteristiche geometriche e fisiche
''' di un carico esterno </summary>
Public Interface IGeoCarico
    Inherits ICloneable, IXmlConvertibile
    ''' <summary>
    ''' Evaluated at an arbitrary point given by x, y and z. Cloning and XML conversion come
    ''' from the inherited interfaces.
    ''' </summary>
    Function TensDeltaSigmav(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
End Interface

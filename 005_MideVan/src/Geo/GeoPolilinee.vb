''' <summary>
''' Impostazione di un vertice delle polilinee nella forma set_Vertice(indice, punto) che i
''' programmi usano accanto alla lettura Vertice(indice).
''' </summary>
Public Module GeoPolilinee

    ''' <summary>Imposta il vertice i della polilinea 3D.</summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub set_Vertice(ByVal pol As G3dPolilinea, ByVal i As Integer, ByVal p As G3dPunto)
        pol.Vertice(i) = p
    End Sub

    ''' <summary>Imposta il vertice i della polilinea 2D.</summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub set_Vertice(ByVal pol As G2dPolilinea, ByVal i As Integer, ByVal p As G2dPunto)
        pol.Vertice(i) = p
    End Sub

    ''' <summary>Imposta il vertice i del poligono.</summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub set_Vertice(ByVal pol As G2dPoligono, ByVal i As Integer, ByVal p As G2dPunto)
        pol.Vertice(i) = p
    End Sub

    ''' <summary>Vertice i del poligono, nella forma get_Vertice(indice).</summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function get_Vertice(ByVal pol As G2dPoligono, ByVal i As Integer) As G2dPunto
        Return pol.Vertice(i)
    End Function

End Module

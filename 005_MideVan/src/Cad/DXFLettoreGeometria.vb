''' <summary>
''' Geometria letta da un file DXF.
''' </summary>
Public Class DXFLettoreGeometria
End Class

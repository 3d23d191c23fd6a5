''' <summary>
''' Geometria letta da un file DXF: le polilinee dei livelli del disegno, nell'ordine del file.
''' </summary>
Public Class DXFLettoreGeometria
  Public ReadOnly Property Polilinee As New List(Of G2dPolilinea)
  Public ReadOnly Property Livelli As New List(Of String)
End Class

''' <summary>
''' Istruzioni per incollare i sestetti copiati da un foglio di calcolo; OK li fa incollare.
''' </summary>
Public Class Carichi_da_Excel

End Class

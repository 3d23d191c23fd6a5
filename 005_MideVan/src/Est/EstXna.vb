Imports System.Reflection

''' <summary>
''' Presenza delle librerie XNA 4 di cui hanno bisogno le viste 3D.
''' </summary>
Public Module EstXna

    ''' <summary>
    ''' Vero quando si carica la libreria Microsoft.Xna.Framework con la grafica di XNA 4
    ''' (Microsoft.Xna.Framework.Graphics.GraphicsDevice).
    ''' </summary>
    Public Function TestXnaV4() As Boolean
        Try
            Dim asm As Assembly = Assembly.Load("Microsoft.Xna.Framework")
            Return asm.GetType("Microsoft.Xna.Framework.Graphics.GraphicsDevice", False) IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module

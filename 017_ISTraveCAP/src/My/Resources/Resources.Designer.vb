Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Risorse del dialogo: la figura di aiuto EC2 8.17 (segnaposto vuoto, l'originale manca).
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ISTraveCAP.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property EC2_Figura8_17() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EC2_Figura8_17"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Risorse del programma: la figura del fuoco del dialogo Fuoco (segnaposto vuoto, l'originale manca).
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("IS_CarInc.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ISfuoco() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ISfuoco"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

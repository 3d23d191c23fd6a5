Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Risorse del pannello: le figure dei materiali (segnaposto vuoti, l'originale manca).
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("p_finestramaterCA08.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property MateCLS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MateCLS"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MateAcc1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MateAcc1"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

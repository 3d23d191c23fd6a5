Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    '''  Immagini dei pulsanti (segnaposto vuoti: l'albero non ne contiene).
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("NodiInviluppo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property m_book_open() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("m_book_open", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property m_filApri() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("m_filApri", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property m_filSalva() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("m_filSalva", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property m_sfondoN_B() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("m_sfondoN_B", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

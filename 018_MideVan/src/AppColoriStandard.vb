' Supplies four fixed, fully opaque colours for ground categories (non-cohesive, cohesive,
' organic, rock), each returned by a read-only module property.
Option Explicit On
Option Strict On
Option Infer Off

Namespace MideVan
Public Module AppColoriStandard

    'Colori
    ReadOnly Property ColoreTerrenoNonCoesivo() As System.Drawing.Color
        Get
            ' FromArgb takes alpha first, so 255 here makes each colour opaque.
            Return Drawing.Color.FromArgb(255, 255, 255, 157)
        End Get
    End Property
    ReadOnly Property ColoreTerrenoCoesivo() As System.Drawing.Color
        Get
            Return Drawing.Color.FromArgb(255, 255, 160, 66)
        End Get
    End Property
    ReadOnly Property ColoreTerrenoOrganico() As System.Drawing.Color
        Get
            Return Drawing.Color.FromArgb(255, 198, 181, 0)
        End Get
    End Property
    ReadOnly Property ColoreRoccia() As System.Drawing.Color
        Get
            Return Drawing.Color.FromArgb(255, 215, 215, 215)
        End Get
    End Property

End Module
End Namespace

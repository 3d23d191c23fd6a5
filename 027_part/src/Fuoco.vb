''' <summary>
''' Only displays the fire reference image set as background; holds no logic.
''' </summary>
Public Class Fuoco

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class

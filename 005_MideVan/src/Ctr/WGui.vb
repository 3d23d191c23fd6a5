''' <summary>
''' Servizi per le finestre.
''' </summary>
Public Module WGui

    ''' <summary>
    ''' Adatta i caratteri di una finestra progettata a dpiProgetto punti per pollice (con
    ''' AutoScaleMode None) ai punti per pollice dello schermo, perché i testi occupino gli
    ''' stessi pixel del progetto: a 120 dpi un carattere di 9 punti diventa di 7,2 punti.
    ''' Si scalano la finestra e i controlli che hanno un carattere proprio.
    ''' </summary>
    Public Sub ScalaFontDpi(ByVal ctl As Control, ByVal dpiProgetto As Single)
        Dim dpi As Single
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            dpi = g.DpiX
        End Using
        If dpi <= 0 OrElse dpi = dpiProgetto Then Exit Sub
        ScalaFont(ctl, dpiProgetto / dpi)
    End Sub

    ' Dai figli al padre, così un carattere ereditato dal padre si riconosce finché il padre
    ' non è ancora cambiato.
    Private Sub ScalaFont(ByVal ctl As Control, ByVal f As Single)
        For Each c As Control In ctl.Controls
            ScalaFont(c, f)
        Next
        If ctl.Parent IsNot Nothing AndAlso ctl.Font Is ctl.Parent.Font Then Exit Sub
        Dim ft As Font = ctl.Font
        ctl.Font = New Font(ft.FontFamily, ft.Size * f, ft.Style, ft.Unit, ft.GdiCharSet, ft.GdiVerticalFont)
    End Sub

End Module

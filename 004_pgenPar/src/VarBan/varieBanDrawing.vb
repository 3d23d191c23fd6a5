' Converts between three colour forms: packed integers, Drawing.Color values and a small indexed
' palette of ten entries (0 to 9). Packed integers use the RGB() layout, red + 256*green +
' 65536*blue. ColPrineraDaWin_ searches the palette from ColWinDaPrinera_ for the nearest colour.
' Both integer paths decode through ColWinDaIntero_ and encode through RGB(), so they stay
' consistent.
Namespace VarBan
Module VarieBanDrawing
    Const TITOLOLOC = "DOLMENWIN - VB - Drawing"
    '----------------------
    '--- dato ColINT ritorna l'effettivo colore
    Public Function ColWinDaIntero_(ByVal colInt As Integer) As Drawing.Color
        Dim rosso, verde, blu As Byte


        ' Int floors the floating divisions, so each Mod 256 gives one byte. Bits above 24 are
        ' ignored, and the input is expected to be 0 or more.
        blu = colInt Mod 256
        verde = Int(colInt / 256) Mod 256
        rosso = Int(colInt / 256 / 256) Mod 256

        ' The local names are swapped, but the low byte becomes R, matching RGB(). For example,
        ' 8388863 = 255 + 128*65536 decodes to (255,0,128).
        ColWinDaIntero_ = Drawing.Color.FromArgb(blu, verde, rosso)

    End Function
    '----------------------
    '--- dato ROSSO VERDE BLU ritorna il codice colore INTERO
    Public Function ColInteroDaWin_(ByVal rosso As Integer, ByVal verde As Integer, ByVal blu As Integer) As Integer


        ColInteroDaWin_ = RGB(rosso, verde, blu)

    End Function
    Public Function ColInteroDaWin_(ByVal col As Drawing.Color) As Integer


        ColInteroDaWin_ = RGB(col.R, col.G, col.B)

    End Function
    Public Function ColInteroDaWin_(ByVal colHtml As String) As Integer

        '--- sintassi '#FFABED'        

        ColInteroDaWin_ = ColInteroDaWin_(System.Drawing.ColorTranslator.FromHtml(colHtml))

    End Function
    '-----------------------------
    Public Function ColInteroDaPrinera_(ByVal puncol As Integer) As Integer


        ' Turns a palette index into a packed integer, e.g. index 1 gives 16777215.
        ColInteroDaPrinera_ = ColInteroDaWin_(ColWinDaPrinera_(puncol))

    End Function
    Public Function ColWinDaPrinera_(ByVal puncol As Integer) As Drawing.Color

        '--- colori base
        If puncol = 1 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(255, 255, 255)
        ElseIf puncol = 3 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(255, 0, 128)
        ElseIf puncol = 0 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(0, 0, 0)
        ElseIf puncol = 2 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(0, 128, 255)
        ElseIf puncol = 4 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(0, 255, 0)
        ElseIf puncol = 5 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(255, 255, 0)
        ElseIf puncol = 6 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(64, 128, 128)
        ElseIf puncol = 7 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(255, 0, 255)
        ElseIf puncol = 8 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(160, 197, 250)
        ElseIf puncol = 9 Then
            ColWinDaPrinera_ = Drawing.Color.FromArgb(255, 163, 70)
        Else
            ' Indices outside 0 to 9 fall back to white, the same as index 1.
            ColWinDaPrinera_ = Drawing.Color.FromArgb(255, 255, 255)
        End If


    End Function
    '=============
    '--- dato colore win restituisce il colore PRINERA che si avvicina di piu' 
    Public Function ColPrineraDaWin_(ByVal col As Drawing.Color, Optional ByVal nrocol As Integer = 8) As Integer
        ' 1000 exceeds the largest possible difference, 765, so the first index always sets the
        ' minimum.
        Dim minRit As Integer = 1000
        Dim ritColDol As Integer
        Dim difAssCol, i As Integer


        ' Only indices below nrocol are searched. Ties keep the lower index, and with nrocol < 1
        ' the result is 0. For example, (250,250,250) gives 1 (difference 15).
        For i = 0 To nrocol - 1
            difAssCol = Math.Abs(CInt(col.R) - ColWinDaPrinera_(i).R)
            difAssCol += Math.Abs(CInt(col.G) - ColWinDaPrinera_(i).G)
            difAssCol += Math.Abs(CInt(col.B) - ColWinDaPrinera_(i).B)
            If minRit > difAssCol Then
                minRit = difAssCol
                ritColDol = i
            End If
        Next


        ColPrineraDaWin_ = ritColDol

    End Function

    Public Function ColPrineraDaWin_(ByVal colint As Integer, Optional ByVal nrocol As Integer = 8) As Integer

        Dim col As Drawing.Color


        col = ColWinDaIntero_(colint)

        ColPrineraDaWin_ = ColPrineraDaWin_(col, nrocol)

    End Function

End Module
End Namespace

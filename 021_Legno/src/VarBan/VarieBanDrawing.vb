' Converts colors between packed integers, System.Drawing.Color, HTML strings and a palette of ten
' indexed colors numbered 0 to 9. In a packed integer, red is the low byte, green the next byte
' and blue the third, the same layout RGB() produces. Palette lookups go through ColWinDaPrinera_.
' The reverse lookup ColPrineraDaWin_ picks the nearest palette entry by summing the absolute
' differences of the channels.
Namespace VarBan
Module VarieBanDrawing
    Private Const TITOLOLOC As String = "DOLMENWIN - VB - Drawing"

    ''' <summary>
    ''' Unpacks bytes from the low end, for example 33023 = 255 + 128*256 gives red 255, green 128
    ''' and blue 0.
    ''' </summary>
    Public Function ColWinDaIntero_(colInt As Integer) As Drawing.Color
        Dim col As Byte
        Dim componente As Double
        Dim varb As Byte, vard As Byte, vare As Byte
        col = colInt Mod 256
        componente = Int(colInt / 256) Mod 256
        varb = CByte(componente)
        componente = Int(colInt / 256 / 256) Mod 256
        vard = CByte(componente)
        vare = col
        ColWinDaIntero_ = Drawing.Color.FromArgb(vare, varb, vard)
    End Function

    Public Function ColInteroDaWin_(rosso As Integer, verde As Integer, blu As Integer) As Integer
        ColInteroDaWin_ = RGB(rosso, verde, blu)
    End Function

    Public Function ColInteroDaWin_(col As Drawing.Color) As Integer
        ColInteroDaWin_ = RGB(col.R, col.G, col.B)
    End Function

    Public Function ColInteroDaWin_(colHtml As String) As Integer
        ' For example, "#FF8000" gives 255,128,0 and therefore 33023.
        ColInteroDaWin_ = ColInteroDaWin_(Drawing.ColorTranslator.FromHtml(colHtml))
    End Function

    Public Function ColInteroDaPrinera_(puncol As Integer) As Integer
        ' Index 2 gives (0,128,255), which packs to 128*256 + 255*65536 = 16744448.
        ColInteroDaPrinera_ = ColInteroDaWin_(ColWinDaPrinera_(puncol))
    End Function

    Public Function ColWinDaPrinera_(puncol As Integer) As Drawing.Color
        Dim colWin As Drawing.Color
        If puncol = 1 Then
            colWin = Drawing.Color.FromArgb(255, 255, 255) ' 255,255,255   ' bianco
        ElseIf puncol = 3 Then
            colWin = Drawing.Color.FromArgb(255, 0, 128) ' 255,0,128      ' rosa
        ElseIf puncol = 0 Then
            colWin = Drawing.Color.FromArgb(0, 0, 0)    ' nero
        ElseIf puncol = 2 Then
            colWin = Drawing.Color.FromArgb(0, 128, 255)   ' azzurro
        ElseIf puncol = 4 Then
            colWin = Drawing.Color.FromArgb(0, 255, 0)   ' verde
        ElseIf puncol = 5 Then
            colWin = Drawing.Color.FromArgb(255, 255, 0)   ' giallo
        ElseIf puncol = 6 Then
            colWin = Drawing.Color.FromArgb(64, 128, 128)   ' grigio chiaro
        ElseIf puncol = 7 Then
            colWin = Drawing.Color.FromArgb(255, 0, 255)   ' fucsia
        ElseIf puncol = 8 Then
            colWin = Drawing.Color.FromArgb(160, 197, 250)   ' celeste
        ElseIf puncol = 9 Then
            colWin = Drawing.Color.FromArgb(255, 163, 70)   ' arancio scuro
        Else
            ' Indices outside 0 to 9 get the same white as index 1.
            colWin = Drawing.Color.FromArgb(255, 255, 255)   ' invalido, allora mette bianco
        End If
        ColWinDaPrinera_ = colWin
    End Function

    Public Function ColPrineraDaWin_(col As Drawing.Color, Optional ByVal nrocol As Integer = 8) As Integer
        ' Tutti i colori vengono trasformati con le coordinate color dei primi 8 colori PRINERA.
        '   Il nuovo colore equivale al precedente colore PRINERA (da 0 a 7)
        Dim total As Integer = 1000
        ' Because the largest possible distance is 765, the starting total of 1000 makes index 0
        ' win the first comparison. When nrocol is 0 or less, the loop never runs and 0 is
        ' returned.
        Dim indice1, Punti, trav As Integer

        ' With the default of 8, only indices 0 to 7 can be returned.
        For indice1 = 0 To nrocol - 1
            Punti = Math.Abs(CInt(col.R) - ColWinDaPrinera_(indice1).R)
            Punti = Punti + Math.Abs(CInt(col.G) - ColWinDaPrinera_(indice1).G)
            Punti = Punti + Math.Abs(CInt(col.B) - ColWinDaPrinera_(indice1).B)
            ' Strict comparison keeps the lower index on ties. For example, (250,250,250) scores
            ' 750 against index 0 and 15 against index 1, so the result is 1.
            If total > Punti Then
                total = Punti
                trav = indice1
            End If
        Next

        ColPrineraDaWin_ = trav
    End Function

    Public Function ColPrineraDaWin_(colint As Integer, Optional ByVal nrocol As Integer = 8) As Integer
        Dim col As Drawing.Color

        ' The packed integer is unpacked first and then matched like a Color.
        col = Legno.VarBan.VarieBanDrawing.ColWinDaIntero_(colint)
        ColPrineraDaWin_ = ColPrineraDaWin_(col, nrocol)
    End Function

End Module
End Namespace

''' <summary>
''' Funzioni sui colori: trasparenza, colore intermedio fra due e tavolozza arcobaleno di 15
''' colori.
''' </summary>
Public Module Col

    ''' <summary>
    ''' Colore c con l'opacità moltiplicata per f (0: trasparente, 1: invariata), fra 0 e 255.
    ''' </summary>
    Public Function MoltiplicaAlpha(ByVal c As Color, ByVal f As Double) As Color
        Return Color.FromArgb(Canale(c.A * f), c)
    End Function

    ''' <summary>
    ''' Colore intermedio fra c0 (rap = 0) e c1 (rap = 1), canale per canale, opacità compresa.
    ''' </summary>
    Public Function ColoreMedio(ByVal c0 As Color, ByVal c1 As Color, ByVal rap As Double) As Color
        Return Color.FromArgb(Canale(c0.A + (CInt(c1.A) - c0.A) * rap), Canale(c0.R + (CInt(c1.R) - c0.R) * rap), _
                              Canale(c0.G + (CInt(c1.G) - c0.G) * rap), Canale(c0.B + (CInt(c1.B) - c0.B) * rap))
    End Function

    ''' <summary>
    ''' Colore i della tavolozza arcobaleno di 15 colori, dal rosso (0) al viola (14); gli indici
    ''' fuori da 0 ... 14 ricominciano da capo. Con scuro il colore è più scuro, con inverso la
    ''' tavolozza si legge dal viola al rosso.
    ''' </summary>
    Public Function Arcobaleno15(ByVal i As Integer, Optional ByVal scuro As Boolean = False, Optional ByVal inverso As Boolean = False) As Color
        i = ((i Mod 15) + 15) Mod 15
        If inverso Then i = 14 - i
        ' Tinta da 0 a 280 gradi in 14 passi, saturazione piena.
        Dim h As Double = 280.0 * i / 14.0 / 60.0
        Dim v As Double = If(scuro, 0.6, 1.0)
        Dim x As Double = v * (1.0 - Math.Abs(h Mod 2.0 - 1.0))
        Dim r, g, b As Double
        Select Case Math.Floor(h)
            Case 0 : r = v : g = x : b = 0
            Case 1 : r = x : g = v : b = 0
            Case 2 : r = 0 : g = v : b = x
            Case 3 : r = 0 : g = x : b = v
            Case Else : r = x : g = 0 : b = v
        End Select
        Return Color.FromArgb(255, Canale(r * 255), Canale(g * 255), Canale(b * 255))
    End Function

    Private Function Canale(ByVal v As Double) As Integer
        Return CInt(Math.Max(0.0, Math.Min(255.0, Math.Round(v))))
    End Function

End Module

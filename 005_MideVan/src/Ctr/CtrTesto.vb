Imports System.Globalization

''' <summary>
''' Lettura dei numeri scritti nei controlli di immissione.
''' </summary>
Friend Module CtrTesto

    ''' <summary>
    ''' Legge un numero scritto con il separatore decimale della cultura corrente, oppure con il
    ''' punto o la virgola (es. "2,5" e "2.5"). Restituisce False se il testo non è un numero.
    ''' </summary>
    Friend Function LeggiNumero(ByVal testo As String, ByRef valore As Double) As Boolean
        If testo Is Nothing Then Return False
        Dim t As String = testo.Trim()
        If t.Length = 0 Then Return False
        If Double.TryParse(t, NumberStyles.Float, CultureInfo.CurrentCulture, valore) Then Return True
        Return Double.TryParse(t.Replace(","c, "."c), NumberStyles.Float, CultureInfo.InvariantCulture, valore)
    End Function

End Module

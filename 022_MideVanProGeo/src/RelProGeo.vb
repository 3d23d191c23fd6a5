''' <summary>
''' Aiuti per scrivere le relazioni dei modelli ProGeo: titoli, paragrafi di testo, misure con le
''' convenzioni delle unità e l'esito di una verifica dal suo coefficiente di sicurezza.
''' </summary>
Friend Module RelProGeo

    Public Sub Titolo(ByVal rel As RelRelazione, ByVal testo As String, ByVal livello As Integer)
        Dim t As New RelETitolo(testo, livello, rel)
    End Sub

    ''' <summary>Accoda un paragrafo con le parti di testo date.</summary>
    Public Sub Par(ByVal rel As RelRelazione, ByVal ParamArray parti() As String)
        Dim p As New RelEParagrafo(rel)
        p.Inserisci(String.Concat(parti))
    End Sub

    ''' <summary>Valore con il simbolo dell'unità della tipologia.</summary>
    Public Function Mis(ByVal con As UMisConvenzioni, ByVal v As Double, ByVal tip As UMisConvenzioni.Tipologia) As String
        Return con.TestoMisura(v, tip, UMis.OpzTesto.Predefinito)
    End Function

    ''' <summary>Numero con tre decimali.</summary>
    Public Function Num(ByVal v As Double) As String
        If Double.IsInfinity(v) Then Return "∞"
        Return v.ToString("0.000")
    End Function

    ''' <summary>Coefficiente di sicurezza ed esito ("VERIFICATO" da 1 in su).</summary>
    Public Function Esito(ByVal fs As Double?) As String
        If Not fs.HasValue Then Return "non eseguita"
        Return Num(fs.Value) & If(fs.Value >= 1.0, " (VERIFICATO)", " (NON VERIFICATO)")
    End Function

End Module

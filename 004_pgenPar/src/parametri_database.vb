Public Class parametri_database

    '--- per ogni parametro
    Public nroPar As Integer = 0

    ''' <summary>
    ''' Every array holds indices 0 to 500, one slot per parameter.
    ''' </summary>
    Public posiz(500) As Integer
    Public VuteD(500) As Double, VuteI(500) As Integer, VuteS(500) As String
    Public EsiLiS(500) As Integer, EsiLiI(500) As Integer
    Public LimSuD(500) As Double, LimInD(500) As Double, LimSuI(500) As Integer, LimInI(500) As Integer
    Public VpreD(500) As Double, VpreI(500) As Integer, VpreS(500) As String
    Public tipo(500) As Integer, descri(500) As String

    '--- per ogni campo chiave and relativo
    Public punme0(500) As Integer  '!! punta a me()
    Public punme1(500) As Integer  '!! OCCHIO DEVE PUNTARE Al campo KEY primario
    Public punAtt(500) As Integer

    '--- meta campi chiave: testa e sotto  
    Public nroMe0 As Integer = 0
    ''' <summary>
    ''' Each key field owns a row of up to 51 descriptions and symbols in the arrays below.
    ''' </summary>
    Public desMe0(20) As String
    Public nroMe1(20) As Integer, deLMe1(20, 50) As String, deCMe1(20, 50) As String, simMe1(20, 50) As String

End Class

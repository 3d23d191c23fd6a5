''' <summary>
''' Keeps a catalogue of metric bolt sizes and reads and writes one bolt's data as keyed records.
''' BU3_dati answers each property through a chain of If tests on a type index. Indices 0 to 21 give
''' tabled values, any other index falls back to the instance's own A_ fields, and -1 means the
''' instance's tipo. The module's read and save routines build every key as the given base name plus
''' a field suffix, so both must be called with the same base name.
''' </summary>
Module BU1_bulloni_cond
    ''' <summary>
    ''' Counts the type indices 0 to 22. The tables in BU3_dati cover 0 to 21, and the search below
    ''' stops at BU5_numerotipi - 2 so it only visits tabled sizes.
    ''' </summary>
    Public Const BU5_numerotipi As Integer = 23

    'routine gestione nodacc
    Public Function BU4_leggi_dati_da_file_(ByVal s1 As String, ByVal nomebaseclasse As String, ByVal buldtb As BU3_dati) As Integer
        ' Fields are tried in the same order used when saving. The first helper call that returns
        ' 1 ends the function with 1, and 0 comes back only when none of the five keys gave 1.
        If na101.VarBan.VarieBanali.recordfiledatAssegna_(s1, buldtb.tipo, nomebaseclasse & "_tipo") = 1 Then Return 1                       'gestione del tipo di bullone
        If na101.VarBan.VarieBanali.recordfiledatAssegna_(s1, buldtb.A_Ares, nomebaseclasse & "_A_Ares") = 1 Then Return 1                         'gestione della sezione resistente
        If na101.VarBan.VarieBanali.recordfiledatAssegna_(s1, buldtb.A_Esse, nomebaseclasse & "_A_Esse") = 1 Then Return 1                         'gestione della bullone personalizzato
        If na101.VarBan.VarieBanali.recordfiledatAssegna_(s1, buldtb.A_dianom, nomebaseclasse & "_A_dianom") = 1 Then Return 1                         'gestione del diametro nominale
        If na101.VarBan.VarieBanali.recordfiledatAssegna_(s1, buldtb.A_nome, nomebaseclasse & "_A_nome") = 1 Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' Writes the five fields under the same suffixed keys that BU4_leggi_dati_da_file_ tests, so a
    ''' file saved here can be read back with the same nomebaseclasse.
    ''' </summary>
    Public Sub BU4_salva_dati_su_file(ByVal pf1 As System.IO.StreamWriter, ByVal nomebaseclasse As String, ByVal buldtb As BU3_dati)
        na101.VarBan.VarieBanali.SalvaDatoFile(pf1, buldtb.tipo, nomebaseclasse & "_tipo")                         'gestione del tipo di bullone
        na101.VarBan.VarieBanali.SalvaDatoFile(pf1, buldtb.A_Ares, nomebaseclasse & "_A_Ares")                         'gestione della sezione resistente
        na101.VarBan.VarieBanali.SalvaDatoFile(pf1, buldtb.A_Esse, nomebaseclasse & "_A_Esse")                         'gestione della bullone personalizzato
        na101.VarBan.VarieBanali.SalvaDatoFile(pf1, buldtb.A_dianom, nomebaseclasse & "_A_dianom")                         'gestione del diametro nominale
        na101.VarBan.VarieBanali.SalvaDatoFile(pf1, buldtb.A_nome, nomebaseclasse & "_A_nome")                         'gestione nominale del bullone
    End Sub

    Public Function BU4_tipopiuvicino_da_diametro_(ByVal diametro As Double) As Integer
        Dim bu As New BU3_dati
        Dim I As Integer
        ' Tabled diameters rise with the index, so the first index whose diameter is at least the
        ' request is the smallest size that fits: 15 gives index 4 (16, M16), and 12 gives index 2
        ' exactly. A fresh BU3_dati is enough because only tabled indices are read.
        For I = 0 To BU5_numerotipi - 2
            If (bu.dianom_(I) >= diametro) Then Return I
        Next I
        ' A diameter above 68 finds no match and gets the largest tabled size, index 21 (M68).
        Return BU5_numerotipi - 2
    End Function
End Module

Public Class BU3_dati  'multiplo
    Public tipo As Integer
    ''' <summary>
    ''' These defaults equal the tabled values of index 2, so an instance whose type falls outside
    ''' the tables starts out as an M12.
    ''' </summary>
    Public A_dianom As Double = 12.0           'diametro del gambo
    Public A_nome As String = "M12"      'nome personalizzato
    Public A_Ares As Double = 0.843            'proprieta': area resistente
    Public A_Esse As Double = 19           'proprieta': larghezza chiave
    Public Function sigla_(Optional ByVal puntip As Integer = -1) As String
        If puntip = -1 Then puntip = tipo
        ' Any value up to 21 goes to nome_, so a negative index other than -1 still ends at A_nome
        ' there. Only indices above 21 give the fixed label "Altro".
        If puntip <= 21 Then Return nome_(puntip)
        Return "Altro"
    End Function

    ''' <summary>
    ''' -1 stands for the instance's own tipo. Each tabled index maps to its metric label, and every
    ''' other value returns the custom A_nome.
    ''' </summary>
    Public Function nome_(Optional ByVal puntip As Integer = -1) As String
        If puntip = -1 Then puntip = tipo
        If puntip = 0 Then Return "M8"
        If puntip = 1 Then Return "M10"
        If puntip = 2 Then Return "M12"
        If puntip = 3 Then Return "M14"
        If puntip = 4 Then Return "M16"
        If puntip = 5 Then Return "M18"
        If puntip = 6 Then Return "M20"
        If puntip = 7 Then Return "M22"
        If puntip = 8 Then Return "M24"
        If puntip = 9 Then Return "M27"
        If puntip = 10 Then Return "M30"
        If puntip = 11 Then Return "M33"
        If puntip = 12 Then Return "M36"
        If puntip = 13 Then Return "M39"
        If puntip = 14 Then Return "M42"
        If puntip = 15 Then Return "M45"
        If puntip = 16 Then Return "M48"
        If puntip = 17 Then Return "M52"
        If puntip = 18 Then Return "M56"
        If puntip = 19 Then Return "M60"
        If puntip = 20 Then Return "M64"
        If puntip = 21 Then Return "M68"
        Return A_nome
    End Function

    Public Function Anom_(Optional ByVal puntip As Integer = -1) As Double
        ' The -1 default is passed straight to dianom_, which resolves it to tipo. The diameter is
        ' scaled by 0.1 before the area is taken, so M12 passes 1.2.
        Return na101.VarBan.VarieBanali.areaCerchio_(dianom_(puntip) * 0.1)
    End Function
    ''' <summary>
    ''' Gives the wrench width per index, from 13 for M8 up to 100 for M68; untabled indices return
    ''' A_Esse.
    ''' </summary>
    Public Function Esse_(Optional ByVal puntip As Integer = -1) As Double
        If puntip = -1 Then puntip = tipo
        If puntip = 0 Then Return 13
        If puntip = 1 Then Return 17
        If puntip = 2 Then Return 19
        If puntip = 3 Then Return 22
        If puntip = 4 Then Return 24
        If puntip = 5 Then Return 27
        If puntip = 6 Then Return 30
        If puntip = 7 Then Return 32
        If puntip = 8 Then Return 36
        If puntip = 9 Then Return 41
        If puntip = 10 Then Return 46
        If puntip = 11 Then Return 50
        If puntip = 12 Then Return 55
        If puntip = 13 Then Return 60
        If puntip = 14 Then Return 65
        If puntip = 15 Then Return 70
        If puntip = 16 Then Return 75
        If puntip = 17 Then Return 80
        If puntip = 18 Then Return 85
        If puntip = 19 Then Return 90
        If puntip = 20 Then Return 95
        If puntip = 21 Then Return 100
        Return A_Esse
    End Function
    ''' <summary>
    ''' Gives the resistant area per index, on the same scale as the A_Ares default of 0.843 for
    ''' M12; untabled indices return A_Ares.
    ''' </summary>
    Public Function Ares_(Optional ByVal puntip As Integer = -1) As Double
        If puntip = -1 Then puntip = tipo
        If puntip = 0 Then Return 0.366
        If puntip = 1 Then Return 0.58
        If puntip = 2 Then Return 0.843
        If puntip = 3 Then Return 1.15
        If puntip = 4 Then Return 1.57
        If puntip = 5 Then Return 1.92
        If puntip = 6 Then Return 2.45
        If puntip = 7 Then Return 3.03
        If puntip = 8 Then Return 3.53
        If puntip = 9 Then Return 4.59
        If puntip = 10 Then Return 5.61
        If puntip = 11 Then Return 6.94
        If puntip = 12 Then Return 8.17
        If puntip = 13 Then Return 9.76
        If puntip = 14 Then Return 11.2
        If puntip = 15 Then Return 13.1
        If puntip = 16 Then Return 14.7
        If puntip = 17 Then Return 17.6
        If puntip = 18 Then Return 20.3
        If puntip = 19 Then Return 23.6
        If puntip = 20 Then Return 26.8
        If puntip = 21 Then Return 30.6
        Return A_Ares
    End Function
    ''' <summary>
    ''' Gives the nominal diameter per index, rising strictly from 8 to 68, which
    ''' BU4_tipopiuvicino_da_diametro_ relies on. Untabled indices return A_dianom.
    ''' </summary>
    Public Function dianom_(Optional ByVal puntip As Integer = -1) As Double
        If puntip = -1 Then puntip = tipo
        If puntip = 0 Then Return 8
        If puntip = 1 Then Return 10
        If puntip = 2 Then Return 12
        If puntip = 3 Then Return 14
        If puntip = 4 Then Return 16
        If puntip = 5 Then Return 18
        If puntip = 6 Then Return 20
        If puntip = 7 Then Return 22
        If puntip = 8 Then Return 24
        If puntip = 9 Then Return 27
        If puntip = 10 Then Return 30
        If puntip = 11 Then Return 33
        If puntip = 12 Then Return 36
        If puntip = 13 Then Return 39
        If puntip = 14 Then Return 42
        If puntip = 15 Then Return 45
        If puntip = 16 Then Return 48
        If puntip = 17 Then Return 52
        If puntip = 18 Then Return 56
        If puntip = 19 Then Return 60
        If puntip = 20 Then Return 64
        If puntip = 21 Then Return 68
        Return A_dianom
    End Function

End Class

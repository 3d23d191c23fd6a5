Namespace VarBan
    ''' <summary>
    ''' Helpers shared by the programs: this one file is compiled into each project that imports
    ''' its VarBan.VarieBanali. A data file holds one record a line: the key, each index after a
    ''' space, " = " and the value, e.g. "ACC_Kappa 1 = 0.8". A description given to SalvaDatoFile
    ''' stands on the line before the record, after "' ". Numbers are written with "." as decimal
    ''' separator, as Val reads them; booleans as 1 and 0.
    ''' </summary>
    Public Module VarieBanali

        Public Sub SalvaDatoFile(ByVal pf1 As System.IO.StreamWriter, ByVal valore As Object, ByVal chiave As String, Optional ByVal descrizione As String = "")
            If descrizione <> "" Then pf1.WriteLine("' " & descrizione)
            pf1.WriteLine(Join(chiave.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries), " ") & " = " & TestoDato_(valore))
        End Sub

        Private Function TestoDato_(ByVal valore As Object) As String
            If valore Is Nothing Then Return ""
            If TypeOf valore Is Boolean Then Return CStr(InteroDaBooleano_(CBool(valore)))
            Return Convert.ToString(valore, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Returns 1 when the record of riga has the key chiave (and, after it, only indices),
        ''' with its value in ris and its indices in n; 0 otherwise, leaving ris and n as they are.
        ''' </summary>
        Public Function recordfiledati(ByVal riga As String, ByVal chiave As String, ByRef ris As String, ByRef n() As Integer) As Integer
            If riga Is Nothing Then Return 0
            Dim puneq As Integer = riga.IndexOf("="c)
            If puneq < 0 Then Return 0
            Dim parti() As String = riga.Substring(0, puneq).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            Dim nomi() As String = chiave.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If nomi.Length = 0 OrElse parti.Length < nomi.Length Then Return 0
            For i As Integer = 0 To nomi.Length - 1
                If parti(i) <> nomi(i) Then Return 0
            Next
            Dim nind As Integer = parti.Length - nomi.Length
            If n Is Nothing OrElse n.Length < nind Then ReDim Preserve n(nind - 1)
            For i As Integer = 0 To nind - 1
                n(i) = CInt(Val(parti(nomi.Length + i)))
            Next
            ris = riga.Substring(puneq + 1)
            If ris.StartsWith(" ") Then ris = ris.Substring(1)
            Return 1
        End Function

        Public Function recordfiledatAssegna_(ByVal riga As String, ByRef dato As String, ByVal chiave As String) As Integer
            Dim ris As String = "", n(0) As Integer
            If recordfiledati(riga, chiave, ris, n) = 0 Then Return 0
            dato = ris
            Return 1
        End Function

        Public Function recordfiledatAssegna_(ByVal riga As String, ByRef dato As Double, ByVal chiave As String) As Integer
            Dim ris As String = "", n(0) As Integer
            If recordfiledati(riga, chiave, ris, n) = 0 Then Return 0
            dato = Val(ris)
            Return 1
        End Function

        Public Function recordfiledatAssegna_(ByVal riga As String, ByRef dato As Single, ByVal chiave As String) As Integer
            Dim ris As String = "", n(0) As Integer
            If recordfiledati(riga, chiave, ris, n) = 0 Then Return 0
            dato = CSng(Val(ris))
            Return 1
        End Function

        Public Function recordfiledatAssegna_(ByVal riga As String, ByRef dato As Integer, ByVal chiave As String) As Integer
            Dim ris As String = "", n(0) As Integer
            If recordfiledati(riga, chiave, ris, n) = 0 Then Return 0
            dato = CInt(Val(ris))
            Return 1
        End Function

        Public Function recordfiledatAssegna_(ByVal riga As String, ByRef dato As Boolean, ByVal chiave As String) As Integer
            Dim ris As String = "", n(0) As Integer
            If recordfiledati(riga, chiave, ris, n) = 0 Then Return 0
            dato = BooleanoDaIntero_(CInt(Val(ris)))
            Return 1
        End Function

        ''' <summary>
        ''' Takes from testo the text before the first separ (separators in front are skipped) and
        ''' leaves in testo what follows it.
        ''' </summary>
        Public Function Valore_(ByRef testo As String, ByVal separ As String) As String
            If testo Is Nothing Then testo = ""
            Do While separ <> "" AndAlso testo.StartsWith(separ)
                testo = testo.Substring(separ.Length)
            Loop
            Dim pun As Integer = If(separ = "", -1, testo.IndexOf(separ))
            If pun < 0 Then
                Valore_ = testo
                testo = ""
            Else
                Valore_ = testo.Substring(0, pun)
                testo = testo.Substring(pun + separ.Length)
            End If
        End Function

        Public Function InteroDaBooleano_(ByVal valore As Boolean) As Integer
            Return If(valore, 1, 0)
        End Function

        Public Function BooleanoDaIntero_(ByVal valore As Integer) As Boolean
            Return valore <> 0
        End Function

        Public Function bln_tuttovero_(ByVal ParamArray valori() As Boolean) As Boolean
            For Each v As Boolean In valori
                If Not v Then Return False
            Next
            Return True
        End Function

        Public Sub scambio(Of T)(ByRef a As T, ByRef b As T)
            Dim c As T = a
            a = b
            b = c
        End Sub

    End Module
End Namespace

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
        Public Function Valore_(ByRef testo As String, Optional ByVal separ As String = " ") As String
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

        ''' <summary>
        ''' Indexed records ("key i j = value") fill the element of dato at their indices, e.g.
        ''' "sezioni_ZVer 2 0 5 = 1.5" sets dato(2, 0, 5). 0 when the key differs or an index is
        ''' missing or out of the array.
        ''' </summary>
        Public Function recordfiledatAssegna_(Of T)(ByVal riga As String, ByVal dato() As T, ByVal chiave As String) As Integer
            Dim ris As String = "", n(0) As Integer
            If recordfiledati(riga, chiave, ris, n) = 0 OrElse Not IndiciValidi_(dato, n) Then Return 0
            dato(n(0)) = CType(DatoDaTesto_(ris, GetType(T)), T)
            Return 1
        End Function

        Public Function recordfiledatAssegna_(Of T)(ByVal riga As String, ByVal dato(,) As T, ByVal chiave As String) As Integer
            Dim ris As String = "", n(0) As Integer
            If recordfiledati(riga, chiave, ris, n) = 0 OrElse Not IndiciValidi_(dato, n) Then Return 0
            dato(n(0), n(1)) = CType(DatoDaTesto_(ris, GetType(T)), T)
            Return 1
        End Function

        Public Function recordfiledatAssegna_(Of T)(ByVal riga As String, ByVal dato(,,) As T, ByVal chiave As String) As Integer
            Dim ris As String = "", n(0) As Integer
            If recordfiledati(riga, chiave, ris, n) = 0 OrElse Not IndiciValidi_(dato, n) Then Return 0
            dato(n(0), n(1), n(2)) = CType(DatoDaTesto_(ris, GetType(T)), T)
            Return 1
        End Function

        Private Function IndiciValidi_(ByVal dato As Array, ByVal n() As Integer) As Boolean
            If dato Is Nothing OrElse n Is Nothing OrElse n.Length < dato.Rank Then Return False
            For i As Integer = 0 To dato.Rank - 1
                If n(i) < 0 OrElse n(i) > dato.GetUpperBound(i) Then Return False
            Next
            Return True
        End Function

        Private Function DatoDaTesto_(ByVal ris As String, ByVal tipo As Type) As Object
            If tipo Is GetType(Double) Then Return Val(ris)
            If tipo Is GetType(Single) Then Return CSng(Val(ris))
            If tipo Is GetType(Integer) Then Return CInt(Val(ris))
            If tipo Is GetType(Boolean) Then Return BooleanoDaIntero_(CInt(Val(ris)))
            Return ris
        End Function

        ''' <summary>
        ''' Reads the file nomefile and gives in dato the value of the first record with the key
        ''' chiave. trovato tells whether the key was there; ritorno is 0 only when the file can't
        ''' be read.
        ''' </summary>
        Public Sub recordSeccoDaFile(ByVal nomefile As String, ByRef dato As String, ByVal chiave As String, _
                                     Optional ByRef trovato As Boolean = False, Optional ByRef ritorno As Integer = 1)
            Dim riga As String
            trovato = False
            ritorno = 1
            Try
                Using fr As New System.IO.StreamReader(nomefile)
                    riga = fr.ReadLine()
                    Do While riga IsNot Nothing
                        If recordfiledatAssegna_(riga, dato, chiave) = 1 Then
                            trovato = True
                            Exit Do
                        End If
                        riga = fr.ReadLine()
                    Loop
                End Using
            Catch ex As Exception
                ritorno = 0
            End Try
        End Sub

        ''' <summary>
        ''' Finds "chiave=valore" in testo, where the key stands at the start or after one of the
        ''' characters of separatori (or a blank) and the value ends at the next of them, e.g.
        ''' "|IDM=_16_|RCO=15|" gives "_16_" for IDM. Returns 1 and the value in valore, or 0 leaving
        ''' valore as it is. With maiuscole = 0 the key is matched ignoring case.
        ''' </summary>
        Public Function estraistringadatesto_(ByVal testo As String, ByVal chiave As String, ByRef valore As String, _
                                              Optional ByVal uguale As String = "=", Optional ByVal separatori As String = "|", _
                                              Optional ByVal maiuscole As Integer = 0) As Integer
            Dim inizio As Integer = PosizioneValore_(testo, chiave, uguale, separatori, maiuscole)
            If inizio < 0 Then Return 0
            Dim fine As Integer = inizio
            Do While fine < testo.Length AndAlso separatori.IndexOf(testo.Chars(fine)) < 0
                fine += 1
            Loop
            valore = testo.Substring(inizio, fine - inizio)
            Return 1
        End Function

        ''' <summary>
        ''' The value of "|chiave=valore|" in testo, trimmed unless conSpazi = 1, or predefinito when
        ''' the key is not there.
        ''' </summary>
        Public Function estraistringadiretto_(ByVal testo As String, ByVal chiave As String, Optional ByVal predefinito As String = "", _
                                              Optional ByVal maiuscole As Integer = 0, Optional ByVal conSpazi As Integer = 0) As String
            Dim valore As String = ""
            If estraistringadatesto_(testo, chiave, valore, "=", "|", maiuscole) = 0 Then Return predefinito
            If conSpazi = 1 Then Return valore
            Return Trim(valore)
        End Function

        Private Function PosizioneValore_(ByVal testo As String, ByVal chiave As String, ByVal uguale As String, _
                                          ByVal separatori As String, ByVal maiuscole As Integer) As Integer
            If testo Is Nothing OrElse chiave Is Nothing Then Return -1
            If uguale <> "" AndAlso chiave.EndsWith(uguale) Then chiave = chiave.Substring(0, chiave.Length - uguale.Length)
            chiave = Trim(chiave)
            If chiave = "" Then Return -1
            Dim confronto As StringComparison = If(maiuscole = 0, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
            Dim pos As Integer = testo.IndexOf(chiave, confronto)
            Do While pos >= 0
                Dim prima As Boolean = (pos = 0) OrElse separatori.IndexOf(testo.Chars(pos - 1)) >= 0 OrElse Char.IsWhiteSpace(testo.Chars(pos - 1))
                Dim dopo As Integer = pos + chiave.Length
                Do While dopo < testo.Length AndAlso testo.Chars(dopo) = " "c
                    dopo += 1
                Loop
                If prima AndAlso String.CompareOrdinal(testo, dopo, uguale, 0, uguale.Length) = 0 Then Return dopo + uguale.Length
                pos = testo.IndexOf(chiave, pos + 1, confronto)
            Loop
            Return -1
        End Function

        ''' <summary>
        ''' Adds "chiave=valore" (info) to a "|...|" string; with sostituisci = 1 a key already there
        ''' gets the new value instead. With chiudi = 1 the string ends with "|".
        ''' </summary>
        Public Sub aggiungi_info(ByRef testo As String, ByVal info As String, Optional ByVal sostituisci As Integer = 1, _
                                 Optional ByVal maiuscole As Integer = 0, Optional ByVal chiudi As Integer = 1)
            If testo Is Nothing Then testo = ""
            Dim puneq As Integer = info.IndexOf("="c)
            If sostituisci = 1 AndAlso puneq > 0 Then
                Dim inizio As Integer = PosizioneValore_(testo, info.Substring(0, puneq), "=", "|", maiuscole)
                If inizio >= 0 Then
                    Dim fine As Integer = testo.IndexOf("|"c, inizio)
                    If fine < 0 Then fine = testo.Length
                    testo = testo.Substring(0, inizio) & info.Substring(puneq + 1) & testo.Substring(fine)
                    If chiudi = 1 AndAlso Not testo.EndsWith("|") Then testo &= "|"
                    Exit Sub
                End If
            End If
            If Not testo.StartsWith("|") Then testo = "|" & testo
            If Not testo.EndsWith("|") Then testo &= "|"
            testo &= info
            If chiudi = 1 Then testo &= "|"
        End Sub

        ''' <summary>
        ''' Which occurrences sostituisci_stringa replaces (its last argument): solo_DESTRA only those
        ''' that stand right after a letter or figure, as a separator written after a value ("12-"),
        ''' not a sign in front of one ("-12").
        ''' </summary>
        Public Enum QualeOUT
            solo_DESTRA = 2
        End Enum

        ''' <summary>
        ''' Replaces da with a in testo: all occurrences, or only the first with soloPrima = 1; with
        ''' ripeti = 1 again until none is left (e.g. runs of blanks), with ripeti = 2
        ''' (QualeOUT.solo_DESTRA) only where da follows a letter or figure. trovato counts the
        ''' replacements, posizione is where the first stood (1-based, 0 if none).
        ''' </summary>
        Public Sub sostituisci_stringa(ByRef testo As String, ByVal da As String, ByVal a As String, _
                                       Optional ByRef trovato As Integer = 0, Optional ByRef posizione As Integer = 0, _
                                       Optional ByVal soloPrima As Integer = 0, Optional ByVal ripeti As Integer = 0)
            trovato = 0
            posizione = 0
            If testo Is Nothing OrElse da Is Nothing OrElse da = "" Then Exit Sub
            If a Is Nothing Then a = ""
            Dim inizio As Integer = 0
            Do
                Dim pos As Integer = testo.IndexOf(da, inizio, StringComparison.Ordinal)
                If pos < 0 Then
                    If ripeti = 1 AndAlso Not a.Contains(da) AndAlso testo.Contains(da) Then
                        inizio = 0
                        Continue Do
                    End If
                    Exit Do
                End If
                If ripeti = QualeOUT.solo_DESTRA AndAlso Not (pos > 0 AndAlso Char.IsLetterOrDigit(testo.Chars(pos - 1))) Then
                    inizio = pos + da.Length
                    Continue Do
                End If
                If trovato = 0 Then posizione = pos + 1
                testo = testo.Substring(0, pos) & a & testo.Substring(pos + da.Length)
                trovato += 1
                If soloPrima = 1 Then Exit Do
                inizio = pos + a.Length
            Loop
        End Sub

        ''' <summary>
        ''' Reads a setting of an ini file whose lines are "chiave value" (separ between them).
        ''' When the key is missing and aggiungi = 1, the line rigaPredefinita is appended to the
        ''' file and its value is taken. Returns 1 when a value was found.
        ''' </summary>
        Public Function impostazionesufile_(ByVal nomefile As String, ByVal chiave As String, ByRef valore As String, _
                                            ByVal rigaPredefinita As String, ByVal aggiungi As Integer, Optional ByVal separ As String = " ") As Integer
            Dim riga As String
            Try
                If System.IO.File.Exists(nomefile) Then
                    Using fr As New System.IO.StreamReader(nomefile)
                        riga = fr.ReadLine()
                        Do While riga IsNot Nothing
                            If ValoreImpostazione_(riga, chiave, valore, separ) Then Return 1
                            riga = fr.ReadLine()
                        Loop
                    End Using
                End If
                If aggiungi = 1 AndAlso rigaPredefinita <> "" Then
                    Using fw As New System.IO.StreamWriter(nomefile, True)
                        fw.WriteLine(rigaPredefinita)
                    End Using
                    If ValoreImpostazione_(rigaPredefinita, chiave, valore, separ) Then Return 1
                End If
            Catch ex As Exception
                Return 0
            End Try
            Return 0
        End Function

        Private Function ValoreImpostazione_(ByVal riga As String, ByVal chiave As String, ByRef valore As String, ByVal separ As String) As Boolean
            Dim resto As String = Trim(riga)
            If String.Compare(Valore_(resto, separ), chiave, True) <> 0 Then Return False
            valore = Trim(resto)
            Return True
        End Function

        ''' <summary>
        ''' The comment of a data line: what follows "'" or, without it, the line itself trimmed.
        ''' </summary>
        Public Function commentoriga_(ByVal riga As String) As String
            If riga Is Nothing Then Return ""
            Dim pos As Integer = riga.IndexOf("'"c)
            If pos >= 0 Then Return Trim(riga.Substring(pos + 1))
            Return Trim(riga)
        End Function

        ''' <summary>
        ''' Returns 1 when valore does not exceed massimo; else 0, with a message when
        ''' visualizzaerrore = 1.
        ''' </summary>
        Public Function controlloDimMax_(ByVal valore As Integer, ByVal massimo As Integer, ByVal descrizione As String, _
                                         Optional ByVal visualizzaerrore As Integer = 1) As Integer
            If valore <= massimo Then Return 1
            If visualizzaerrore = 1 Then MsgBox("Superato il numero massimo (" & massimo & ") :" & vbCr & descrizione & " = " & valore, MsgBoxStyle.Exclamation, "DIMENSIONAMENTO")
            Return 0
        End Function

        ''' <summary>
        ''' Adds 1 to the count indice, which must lie between minimo and massimo. When it would
        ''' leave them the count is left as it is and 0 is returned (with a message when
        ''' visualizzaerrore = 1).
        ''' </summary>
        Public Function incrIndice_(ByRef indice As Integer, ByVal massimo As Integer, ByVal descrizione As String, _
                                    Optional ByVal visualizzaerrore As Integer = 1, Optional ByVal minimo As Integer = 0) As Integer
            If indice < minimo OrElse controlloDimMax_(indice + 1, massimo, descrizione, visualizzaerrore) = 0 Then Return 0
            indice += 1
            Return 1
        End Function

        ''' <summary>
        ''' testo without blanks and tabs; with minuscolo = 1 also in lower case.
        ''' </summary>
        Public Function stringaSenzaSpazi_(ByVal testo As String, Optional ByVal minuscolo As Integer = 0) As String
            If testo Is Nothing Then Return ""
            Dim ris As String = testo.Replace(" ", "").Replace(vbTab, "")
            If minuscolo = 1 Then ris = ris.ToLower()
            Return ris
        End Function

        ''' <summary>
        ''' The file name without extension; with senzaPercorso = 1 also without its folder.
        ''' </summary>
        Public Function nomebase_(ByVal nomefile As String, Optional ByVal senzaPercorso As Integer = 0) As String
            If nomefile Is Nothing Then Return ""
            Dim inizio As Integer = Math.Max(nomefile.LastIndexOf("\"c), nomefile.LastIndexOf("/"c)) + 1
            Dim punto As Integer = nomefile.LastIndexOf("."c)
            Dim ris As String = If(punto >= inizio, nomefile.Substring(0, punto), nomefile)
            If senzaPercorso = 1 Then ris = ris.Substring(inizio)
            Return ris
        End Function

        Public Function nomefilesenzapath_(ByVal nomefile As String) As String
            If nomefile Is Nothing Then Return ""
            Return nomefile.Substring(Math.Max(nomefile.LastIndexOf("\"c), nomefile.LastIndexOf("/"c)) + 1)
        End Function

        ''' <summary>
        ''' testo cut or filled with blanks on the right to lunghezza characters.
        ''' </summary>
        Public Function StringaLungFissa_(ByVal testo As String, ByVal lunghezza As Integer) As String
            If testo Is Nothing Then testo = ""
            If testo.Length >= lunghezza Then Return testo.Substring(0, Math.Max(lunghezza, 0))
            Return testo.PadRight(lunghezza)
        End Function

        Public Function numerodispari_(ByVal numero As Integer) As Integer
            Return If(numero Mod 2 <> 0, 1, 0)
        End Function

        ''' <summary>
        ''' y at x on the line through (x1, y1) and (x2, y2); y1 when x1 and x2 are closer than
        ''' tolleranza.
        ''' </summary>
        Public Function interpola_valore_linearmente_(ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double, _
                                                      ByVal x As Double, Optional ByVal tolleranza As Double = 0.0000001) As Double
            If Math.Abs(x2 - x1) < tolleranza Then Return y1
            Return y1 + (y2 - y1) * (x - x1) / (x2 - x1)
        End Function

        ''' <summary>
        ''' Puts nuovo in dato; diverso becomes 1 when the value changed.
        ''' </summary>
        Public Sub assegnaconcontrollo(ByRef dato As Double, ByVal nuovo As Double, ByRef diverso As Integer)
            If dato <> nuovo Then
                dato = nuovo
                diverso = 1
            End If
        End Sub

        Public Function invertiScelta(ByVal scelta As Boolean) As Boolean
            Return Not scelta
        End Function

        ''' <summary>
        ''' 0 becomes 1, any other value 0.
        ''' </summary>
        Public Function invertiScelta(ByVal scelta As Integer) As Integer
            Return If(scelta = 0, 1, 0)
        End Function

        Public Function massimo_(ByVal ParamArray valori() As Double) As Double
            Dim ris As Double = valori(0)
            For Each v As Double In valori
                If v > ris Then ris = v
            Next
            Return ris
        End Function

        Public Function minimo_(ByVal ParamArray valori() As Double) As Double
            Dim ris As Double = valori(0)
            For Each v As Double In valori
                If v < ris Then ris = v
            Next
            Return ris
        End Function

        Public Function valoreInternoIntervallo_(ByVal inizio As Double, ByVal fine As Double, ByVal valore As Double) As Integer
            If valore >= Math.Min(inizio, fine) AndAlso valore <= Math.Max(inizio, fine) Then Return 1
            Return 0
        End Function

        ''' <summary>
        ''' Decodes a selection of names such as "1-5 7 10-12" (items parted by blanks, "," or ";",
        ''' ranges by "-" or "/") into the ranges inizio(k)..fine(k), k from 1 to nro. ritorno is 0
        ''' when an item is not a number or the ranges don't fit the arrays.
        ''' </summary>
        Public Sub decodi_selezi(ByVal testo As String, ByRef nro As Integer, ByVal inizio() As Integer, ByVal fine() As Integer, _
                                 Optional ByRef ritorno As Integer = 1)
            nro = 0
            ritorno = 1
            If testo Is Nothing Then Exit Sub
            For Each voce As String In testo.Split(New Char() {" "c, ","c, ";"c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                Dim estremi() As String = voce.Split(New Char() {"-"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
                If estremi.Length = 0 OrElse estremi.Length > 2 OrElse Not IsNumeric(estremi(0)) OrElse Not IsNumeric(estremi(estremi.Length - 1)) _
                   OrElse nro + 1 > UBound(inizio) OrElse nro + 1 > UBound(fine) Then
                    ritorno = 0
                    Exit Sub
                End If
                nro += 1
                inizio(nro) = CInt(Val(estremi(0)))
                fine(nro) = CInt(Val(estremi(estremi.Length - 1)))
            Next
        End Sub

        ''' <summary>
        ''' The selection string (as decodi_selezi reads it) of the values of selezionati, among
        ''' the first nrosel, that stand among the first nrotutti of tutti: consecutive values of
        ''' tutti make one range. nrotrovati gives how many were taken.
        ''' </summary>
        Public Function stringa_selezi_(ByVal nrosel As Integer, ByVal selezionati() As Integer, ByVal nrotutti As Integer, _
                                        ByVal tutti() As Integer, ByRef nrotrovati As Integer) As String
            Dim scelti As New List(Of Integer)
            For i As Integer = 0 To nrosel - 1
                If Array.IndexOf(tutti, selezionati(i), 0, nrotutti) >= 0 AndAlso Not scelti.Contains(selezionati(i)) Then scelti.Add(selezionati(i))
            Next
            scelti.Sort()
            nrotrovati = scelti.Count
            Dim ris As String = ""
            Dim k As Integer = 0
            Do While k < scelti.Count
                Dim j As Integer = k
                Do While j + 1 < scelti.Count AndAlso scelti(j + 1) = scelti(j) + 1
                    j += 1
                Loop
                ris &= If(ris = "", "", " ") & CStr(scelti(k)) & If(j > k, "-" & CStr(scelti(j)), "")
                k = j + 1
            Loop
            Return ris
        End Function

        Public Function areaCerchio_(ByVal diametro As Double) As Double
            Return Math.PI * diametro * diametro / 4.0#
        End Function

        Public Function angoloDaGradiARad_(ByVal gradi As Double) As Double
            Return gradi * Math.PI / 180.0#
        End Function

        Public Function Lunghezza_Segmento_(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
            Return Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
        End Function

        Public Function Lunghezza_Segmento_(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                                            ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double) As Double
            Return Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2 + (z2 - z1) ^ 2)
        End Function

        Public Function lunghezza_segmento_piano_(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
            Return Lunghezza_Segmento_(x1, y1, x2, y2)
        End Function

        Public Function lunghezza_segmento_spazio_(ByVal p1() As Double, ByVal p2() As Double) As Double
            Return Lunghezza_Segmento_(p1(0), p1(1), p1(2), p2(0), p2(1), p2(2))
        End Function

        ''' <summary>
        ''' The distance of (xp, yp) from the segment (x1, y1)-(x2, y2); (xv, yv) is its nearest
        ''' point.
        ''' </summary>
        Public Function distanza_punto_segmento_(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                                                 ByVal xp As Double, ByVal yp As Double, _
                                                 Optional ByRef xv As Double = 0, Optional ByRef yv As Double = 0) As Double
            Dim lun2 As Double = (x2 - x1) ^ 2 + (y2 - y1) ^ 2
            Dim t As Double = 0
            If lun2 > 0 Then t = Math.Min(Math.Max(((xp - x1) * (x2 - x1) + (yp - y1) * (y2 - y1)) / lun2, 0), 1)
            xv = x1 + t * (x2 - x1)
            yv = y1 + t * (y2 - y1)
            Return Lunghezza_Segmento_(xp, yp, xv, yv)
        End Function

        Public Sub punto_medio_piano(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                                     ByRef xm As Double, ByRef ym As Double)
            xm = (x1 + x2) / 2.0#
            ym = (y1 + y2) / 2.0#
        End Sub

        ''' <summary>
        ''' The vertex index punver brought into 0..nrover-1 around a closed contour (-1 is the last).
        ''' </summary>
        Public Function punverCiclico_(ByVal punver As Integer, ByVal nrover As Integer) As Integer
            If nrover <= 0 Then Return 0
            Dim ris As Integer = punver Mod nrover
            If ris < 0 Then ris += nrover
            Return ris
        End Function

        ''' <summary>
        ''' 1 when (x, y) is inside the polygon of the vertices xv(1..nrover), yv(1..nrover) or on its
        ''' border within tolleranza, 0 outside.
        ''' </summary>
        Public Function RegionMember_(ByVal x As Double, ByVal y As Double, ByVal nrover As Integer, ByVal xv() As Double, ByVal yv() As Double, _
                                      Optional ByVal tolleranza As Double = 0.0000001) As Integer
            Dim dentro As Boolean = False
            If nrover < 3 Then Return 0
            For i As Integer = 1 To nrover
                Dim j As Integer = If(i = nrover, 1, i + 1)
                Dim x1 As Double = xv(i), y1 As Double = yv(i), x2 As Double = xv(j), y2 As Double = yv(j)
                Dim lun As Double = Lunghezza_Segmento_(x1, y1, x2, y2)
                If lun > tolleranza Then
                    Dim t As Double = ((x - x1) * (x2 - x1) + (y - y1) * (y2 - y1)) / (lun * lun)
                    If t >= 0 AndAlso t <= 1 AndAlso Math.Abs((x2 - x1) * (y - y1) - (y2 - y1) * (x - x1)) / lun <= tolleranza Then Return 1
                ElseIf Lunghezza_Segmento_(x1, y1, x, y) <= tolleranza Then
                    Return 1
                End If
                If (y1 > y) <> (y2 > y) AndAlso x < x1 + (y - y1) * (x2 - x1) / (y2 - y1) Then dentro = Not dentro
            Next
            Return If(dentro, 1, 0)
        End Function

        Public Sub pausa_processo(ByVal millisecondi As Double)
            System.Threading.Thread.Sleep(CInt(Math.Max(millisecondi, 0)))
        End Sub

        ''' <summary>
        ''' The present time as saved in the data files ("yyyyMMddHHmmss").
        ''' </summary>
        Public Function dataSalvataggio_() As String
            Return Now.ToString("yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The date of a text written by dataSalvataggio_ (or any date text); Date.MinValue when
        ''' it isn't one.
        ''' </summary>
        Public Function data_trasforma_in_date_(ByVal testo As String) As Date
            Dim ris As Date
            If Date.TryParseExact(Trim(testo), "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ris) Then Return ris
            If Date.TryParse(testo, ris) Then Return ris
            Return Date.MinValue
        End Function

        Public Sub CopiaFile(ByVal origine As String, ByVal destinazione As String, ByRef ritorno As Integer, Optional ByVal visualizzaerrore As Integer = 1)
            ritorno = 1
            Try
                System.IO.File.Copy(origine, destinazione, True)
            Catch ex As Exception
                ErroreFile_("Errore nella copia del file " & origine, ex, ritorno, visualizzaerrore)
            End Try
        End Sub

        Public Sub RinominaFile(ByVal origine As String, ByVal destinazione As String, ByRef ritorno As Integer, Optional ByVal visualizzaerrore As Integer = 1)
            ritorno = 1
            Try
                If String.Compare(System.IO.Path.GetFullPath(origine), System.IO.Path.GetFullPath(destinazione), True) = 0 Then Exit Sub
                If System.IO.File.Exists(destinazione) Then System.IO.File.Delete(destinazione)
                System.IO.File.Move(origine, destinazione)
            Catch ex As Exception
                ErroreFile_("Errore nel cambio di nome del file " & origine, ex, ritorno, visualizzaerrore)
            End Try
        End Sub

        Public Sub eliminaFile(ByVal nomefile As String, ByRef ritorno As Integer, Optional ByVal visualizzaerrore As Integer = 1)
            ritorno = 1
            Try
                If System.IO.File.Exists(nomefile) Then System.IO.File.Delete(nomefile)
            Catch ex As Exception
                ErroreFile_("Errore nella cancellazione del file " & nomefile, ex, ritorno, visualizzaerrore)
            End Try
        End Sub

        Private Sub ErroreFile_(ByVal messaggio As String, ByVal ex As Exception, ByRef ritorno As Integer, ByVal visualizzaerrore As Integer)
            ritorno = 0
            If visualizzaerrore = 1 Then MsgBox(messaggio & vbCr & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, "FILE")
        End Sub

    End Module
End Namespace

' Looks up one steel section by name in a text library of section properties, fills a datiProfilo
' with its dimensions and section constants, and turns those dimensions into closed outline
' contours for drawing. importaProfilo chains the two stages: leggiProfilo parses the matching
' line, then CreaProfilo picks one outline builder from the type text in the name. The contours go
' back through arrays the caller sizes: nVert holds the vertex count per contour, xP and yP the
' coordinates, and rp a radius per edge, and each contour is closed by repeating its first vertex
' after the last. leggiNomiProfili reads the same file format to list the available names,
' optionally filtered by type. Failures reach the caller as ritorno = 0 after a message box.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Visualizzatore3D.VarBan

Namespace profili
Module legProf_cond
    ''' <summary>
    ''' leggiProfilo skips a line only when its trimmed text is exactly this character;
    ''' leggiNomiProfili skips every line that starts with it.
    ''' </summary>
    Private Const CHREM As String = "*" 'carattere di commento 
    ''' <summary>
    ''' Handled like CHREM: an exact-match skip in leggiProfilo, a first-character skip in
    ''' leggiNomiProfili.
    ''' </summary>
    Private Const CHTIT As String = "%" 'inizio del titolo del tipo di
    ''' <summary>
    ''' Reading stops at this line; leggiNomiProfili accepts it with surrounding spaces,
    ''' leggiProfilo only when the raw line is exactly this text.
    ''' </summary>
    Private Const CHEND As String = "*END*" 'fine file dati 
    ''' <summary>
    ''' Reads the named profile, then builds its contours from index 0; when reading sets ritorno to
    ''' 0, CreaProfilo is not called, so nCont and the arrays are not written by this call.
    ''' </summary>
    Public Sub importaProfilo(ByVal nomFil As String, ByVal nompro As String, ByRef nCont As Integer _
            , ByVal nVert() As Integer, ByVal xP(,) As Double, ByVal yP(,) As Double, ByVal rp(,) As Double, ByRef ritorno As Integer)

        Dim DatPro As New datiProfilo
        Call leggiProfilo(nomFil, nompro, DatPro, ritorno)
        If ritorno = 0 Then
            Exit Sub
        End If
        Call CreaProfilo(DatPro, nCont, nVert, xP, yP, rp)
    End Sub

    ''' <summary>
    ''' Scans the library and stops at the first line whose type and designation, joined without a
    ''' space, equal the trimmed nompro ignoring case: a line starting "HEB 200" matches "heb200"
    ''' but not "HEB 200". ritorno stays 1 on success and becomes 0 when the name is missing, its
    ''' type has no case below, or the file or a number cannot be read. Every length is handed to
    ''' Convertiunita with moltiplcatorelunghezze, 0.1 by default.
    ''' </summary>
    Public Sub leggiProfilo(ByVal nomFil As String, ByVal nompro As String, ByVal DatPro As datiProfilo _
        , ByRef ritorno As Integer, Optional moltiplcatorelunghezze As Double = 0.1)
        ritorno = 1
        Dim Cmd As StreamReader
        Dim riga As String, Stringa As String
        Dim tipoPro As String
        Dim nr As Integer = 0

        'clear delle variabili caratteristiche
        DatPro.AnnullaCarattProfilo()
        Try
            Cmd = New StreamReader(nomFil)
            'legge la riga con il nome del file input (commento)
            riga = Cmd.ReadLine
            ' The end marker is compared before trimming, so here it stops the loop only when the
            ' line holds nothing else; a Nothing line means end of file.
            While riga IsNot Nothing AndAlso riga <> CHEND
                riga = Trim(riga)
                ' Only lines that are exactly the comment or title character are skipped; every
                ' other line, the first one included, is split and tested as a profile.
                If riga <> CHREM And riga <> CHTIT Then

                    ' Successive Valore_ calls on riga are taken as successive space-separated
                    ' fields: first the type, then the designation; the field numbers in the
                    ' comments below count these two as fields 1 and 2.
                    tipoPro = Valore_(riga, " ")
                    Stringa = Valore_(riga, " ")
                    Stringa = Trim(tipoPro) + Trim(Stringa)
                    ' Case is ignored here, so a name typed in lower case still finds the
                    ' upper-case line.
                    If LCase(Stringa) = LCase(Trim(nompro)) Then
                        DatPro.Nome = Trim(nompro)
                        ' If the matched type has no case here, nr stays 0 and the profile is
                        ' reported as not found, with only Nome set.
                        Select Case tipoPro

                            ' UPN record: Area 3, Iz 4, Iy 6, It 8, flange slope 10, h 13, b 14, a
                            ' 15, e 16, ey 17, R 18, r1 19; the other reads only step past columns
                            ' that are not stored.
                            Case "UPN"
                                'legge le caratteristiche del profilo secondo la tipologia
                                Stringa = Valore_(riga, " ")
                                DatPro.Area = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.Iz = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.Iy = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.It = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                'pendenza ala
                                Stringa = Trim(Stringa)
                                ' Only the first character of the trimmed slope field is kept.
                                DatPro.Tw = Strings.Left(Stringa, 1)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.h = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.b = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.a = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.e = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.ey = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.R = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.r1 = CDbl(Stringa)
                                'conversione delle unità di lunghezza
                                DatPro.ex = DatPro.h / 2
                                DatPro.Convertiunita(moltiplcatorelunghezze)
                                ' nr = 1 marks a record fully parsed; it is what keeps the
                                ' not-found message from showing.
                                nr = 1

                            ' LU record: Area 3, Iz 4, Iy 6, It 8, flange slope 10, b 13, a 14, ex
                            ' 15, ey 16, R 18, r1 19; no h is read.
                            Case "LU"
                                'legge le caratteristiche del profilo secondo la tipologia
                                Stringa = Valore_(riga, " ")
                                DatPro.Area = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.Iz = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.Iy = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.It = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                'pendenza ala
                                Stringa = Trim(Stringa)
                                DatPro.Tw = Strings.Left(Stringa, 1)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.b = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.a = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.ex = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.ey = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.R = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.r1 = CDbl(Stringa)
                                ' h is copied from b, so CreaL draws both legs b long, and e is
                                ' set equal to the thickness a.
                                DatPro.h = DatPro.b
                                DatPro.e = DatPro.a
                                DatPro.Convertiunita(moltiplcatorelunghezze)
                                nr = 1

                            ' LLU has a shorter record: Area 3, Iz 4, Iy 5, flange slope 7, b 10,
                            ' a 11, e 12; It, R and r1 are not read and keep what
                            ' AnnullaCarattProfilo left in them.
                            Case "LLU"
                                'legge le caratteristiche del profilo secondo la tipologia
                                Stringa = Valore_(riga, " ")
                                DatPro.Area = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.Iz = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.Iy = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                'pendenza ala
                                Stringa = Trim(Stringa)
                                DatPro.Tw = Strings.Left(Stringa, 1)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.b = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.a = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.e = CDbl(Stringa)
                                ' With h = b, CreaL draws both legs the same length.
                                DatPro.h = DatPro.b
                                DatPro.Convertiunita(moltiplcatorelunghezze)
                                nr = 1

                            ' LD record: Area 3, Iz 4, Iy 6, It 8, flange slope 10, h 13, b 14, a
                            ' 15, ex 16, ey 17, R 18, r1 19; h and b are read separately, so CreaL
                            ' can draw legs of different lengths.
                            Case "LD"
                                'legge le caratteristiche del profilo secondo la tipologia
                                Stringa = Valore_(riga, " ")
                                DatPro.Area = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.Iz = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.Iy = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.It = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                'pendenza ala
                                Stringa = Trim(Stringa)
                                DatPro.Tw = Strings.Left(Stringa, 1)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.h = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.b = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.a = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.ex = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.ey = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.R = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.r1 = CDbl(Stringa)
                                DatPro.e = DatPro.a
                                DatPro.Convertiunita(moltiplcatorelunghezze)
                                nr = 1


                            ' T.QUAD record: Area 3, Iz 4, Iy 6, It 8, slope 10, b 13, a 14.
                            Case "T.QUAD"
                                'legge le caratteristiche del profilo secondo la tipologia
                                Stringa = Valore_(riga, " ")
                                DatPro.Area = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.Iz = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.Iy = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.It = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                'pendenza ala
                                Stringa = Trim(Stringa)
                                DatPro.Tw = Strings.Left(Stringa, 1)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.b = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.a = CDbl(Stringa)
                                ' h = b makes CreaTQ draw a square outline with wall a.
                                DatPro.h = DatPro.b
                                DatPro.Convertiunita(moltiplcatorelunghezze)
                                nr = 1


                            ' TUBO uses the same field positions as T.QUAD; no h is set because
                            ' CreaTC draws only from b as diameter and a as wall.
                            Case "TUBO"
                                'legge le caratteristiche del profilo secondo la tipologia
                                Stringa = Valore_(riga, " ")
                                DatPro.Area = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.Iz = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.Iy = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.It = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                'pendenza ala
                                Stringa = Trim(Stringa)
                                DatPro.Tw = Strings.Left(Stringa, 1)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.b = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.a = CDbl(Stringa)
                                DatPro.Convertiunita(moltiplcatorelunghezze)
                                nr = 1

                            Case "IPE", "IPEA", "IPER", "IPEO", "IPEV", "HEA", "HEAA", "HEB", "HEM", "HEC", "DIL", "HER", "HLAA", "HLA", "HLB", "HLM", "HLR" _
                            , "HXAA", "HXA", "HXB", "HXM", "HXR", "HD", "HP", "M", "W", "INP"
                                'IPE qualunque tipo 
                                ' INP, which leggiNomiProfili lists, is an I section too: it is read
                                ' with these fields, the ones CreaI draws with, where CreaProfilo sends it.
                                '" HEA-HEAA-HEB-HEM-HEC-DIL-HER-
                                'legge le caratteristiche del profilo secondo la tipologia
                                Stringa = Valore_(riga, " ")
                                DatPro.Area = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.Iz = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.Iy = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.It = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                'pendenza ala
                                Stringa = Trim(Stringa)
                                DatPro.Tw = Strings.Left(Stringa, 1)
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                Stringa = Valore_(riga, " ")
                                DatPro.h = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.b = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.a = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.e = CDbl(Stringa)
                                Stringa = Valore_(riga, " ")
                                DatPro.R = CDbl(Stringa)
                                DatPro.Convertiunita(moltiplcatorelunghezze)
                                nr = 1

                        End Select
                        ' The first name match ends the search whether or not a case above handled
                        ' the type.
                        Exit While
                    End If
                End If
                'legge la riga successiva
                riga = Cmd.ReadLine
            End While

            'selezione non riuscita
            If nr = 0 Then
                ' Reached on a missing name, on an unhandled type and on a file with no matching
                ' line before its end.
                ritorno = 0
                MsgBox("Nome profilo: " & nompro, MsgBoxStyle.Exclamation, "PROFILO NON TROVATO")
            End If

            Cmd.Close()

        Catch myerror As Exception
            ' A missing file or a CDbl failure on a malformed field ends up here; DatPro may
            ' already hold part of the record. Cmd is Nothing if the file never opened.
            If Not (Cmd Is Nothing) Then Cmd.Close()
            ritorno = 0
            MsgBox("nome file : " & nomFil & ControlChars.Cr & "Try: " & myerror.Message, MsgBoxStyle.Exclamation, "ERRORE IN LETTURA FILE")
        End Try

    End Sub
    Public Sub leggiNomiProfili(ByVal nomFil As String, ByRef nropro As Integer, ByVal nomipr() As String _
            , Optional ByVal filtro As String = "", Optional soloNro As Integer = 0 _
            , Optional ByRef ritorno As Integer = 1)
        ritorno = 1
        Dim Cmd As StreamReader
        Dim riga As String, Stringa As String, tipoPro As String, lettura As Integer, nr1 As Integer
        nropro = 0
        Try
            Cmd = New StreamReader(nomFil)
            'legge la riga con il nome del file input (commento)
            riga = Cmd.ReadLine
            While Not (riga Is Nothing)
                lettura = 0
                Stringa = Trim(riga)
                ' Here the end marker is trimmed before the test, so surrounding spaces do not
                ' stop it from ending the scan.
                If Stringa = CHEND Then
                    Exit While
                End If
                ' Unlike leggiProfilo, any line whose first raw character is the comment or title
                ' character is skipped.
                If Strings.Left(riga, 1) <> CHREM And Strings.Left(riga, 1) <> CHTIT Then

                    tipoPro = Valore_(riga, " ")
                    Stringa = Valore_(riga, " ")
                    Stringa = Trim(tipoPro) + Trim(Stringa)
                    ' nr1 keeps the count from before this line, so a change below shows that the
                    ' type was recognized.
                    nr1 = nropro
                    Select Case tipoPro
                        Case "UPN"
                            lettura = 1
                            nropro = nropro + 1
                        Case "LU"
                            lettura = 1
                            nropro = nropro + 1
                        Case "LLU"
                            lettura = 1
                            nropro = nropro + 1
                        Case "LD"
                            lettura = 1
                            nropro = nropro + 1
                        Case "T.QUAD"
                            lettura = 1
                            nropro = nropro + 1
                        Case "TUBO"
                            lettura = 1
                            nropro = nropro + 1
                        Case "INP"
                            lettura = 1
                            nropro = nropro + 1
                        Case "IPE", "IPEA", "IPER", "IPEO", "IPEV", "HEA", "HEAA", "HEB", "HEM", "HEC", "DIL", "HER", "HLAA", "HLA", "HLB", "HLM", "HLR" _
                            , "HXAA", "HXA", "HXB", "HXM", "HXR", "HD", "HP", "M", "W"
                            'qualunque tipo ipe
                            lettura = 2
                            nropro = nropro + 1
                    End Select
                    ' The room check runs before filtering, so a profile the filter later drops
                    ' still needs a slot at index nropro - 1.
                    If (nr1 <> nropro And soloNro = 0) Then
                        ' controlloDimMax_ checks the new count against the top index of nomipr; a
                        ' 0 result closes the file and leaves nropro at the count that did not
                        ' fit.
                        ritorno = controlloDimMax_(nropro, UBound(nomipr), "lettura PROFPRO - numero profili", 1)
                        If ritorno = 0 Then
                            Cmd.Close()
                            Exit Sub
                        End If
                        nomipr(nropro - 1) = Stringa
                    End If
                    'filtro sui tipi di profilo
                    If filtro <> "" And lettura <> 0 Then
                        ' Unknown types (lettura 0) never reach this test; they were not counted.
                        If Not (TipoInFiltro(filtro, tipoPro) Or (lettura = 2 And InStr(filtro, "SEZIONI_a_I") > 0)) Then
                            ' Taking the count back lets the next accepted name overwrite this
                            ' slot. E.g. filtro "UPN LU" over lines IPE 200, UPN 100, LU 50:
                            ' IPE200 goes to index 0 and is dropped, UPN100 overwrites index 0,
                            ' LU50 goes to index 1, and nropro ends at 2.
                            nropro = nropro - 1
                        End If
                    End If
                End If
                'legge la riga successiva
                riga = Cmd.ReadLine
            End While


            Cmd.Close()

        Catch myerror As Exception
            If Not (Cmd Is Nothing) Then Cmd.Close()
            ritorno = 0
            MsgBox("nome file : " & nomFil & ControlChars.Cr & "Try: " & myerror.Message, MsgBoxStyle.Exclamation, "ERRORE IN LETTURA FILE")
        End Try
    End Sub
    ''' <summary>
    ''' True when tipo appears in filtro as a whole word, with no letter or digit on either side.
    ''' E.g. tipo "LU" in "LLU,LU": the first hit, at position 2, follows an "L" and is rejected;
    ''' the search resumes and finds position 5, after a comma and at the end, so the result is
    ''' True.
    ''' </summary>
    Private Function TipoInFiltro(ByVal filtro As String, ByVal tipo As String) As Boolean
        Dim pos As Integer = InStr(filtro, tipo)
        While pos > 0
            Dim fine As Integer = pos + Len(tipo)
            ' InStr positions are 1-based and the string index is 0-based, so filtro(pos - 2) is
            ' the character just before the hit and filtro(fine - 1) the one just after it; pos =
            ' 1 and fine past the end count as boundaries.
            If (pos = 1 OrElse Not Char.IsLetterOrDigit(filtro(pos - 2))) AndAlso _
               (fine > Len(filtro) OrElse Not Char.IsLetterOrDigit(filtro(fine - 1))) Then
                Return True
            End If
            ' Searching again from one past the last hit finds later copies, including ones that
            ' overlap it.
            pos = InStr(pos + 1, filtro, tipo)
        End While
        Return False
    End Function
    Public Sub CreaProfilo(ByVal profilo As datiProfilo _
    , ByRef nCont As Integer, ByVal nVert() As Integer, ByVal xP(,) As Double, ByVal yP(,) As Double, ByVal rp(,) As Double)
        'consideriamo sezioni generiche compresi UPN e IPN

        'per ogni sezione a I della libreria generica possiamo avere un'anima 
        'e due ali altezze diverse ed inclinate specialmente UPN e IPN

        'sezione ad U o C (UPN)
        If InStr(profilo.Nome, "UPN") > 0 Then
            Call CreaC(profilo, 0, nCont, nVert, xP, yP, rp)
        ElseIf InStr(profilo.Nome, "LU") > 0 Or InStr(profilo.Nome, "LD") > 0 Then
            'sezione a L unequal angle
            Call CreaL(profilo, 0, nCont, nVert, xP, yP, rp)

        ElseIf InStr(profilo.Nome, "T.QUAD") > 0 Then

            Call CreaTQ(profilo, 0, nCont, nVert, xP, yP, rp)
        ElseIf InStr(profilo.Nome, "TUBO") > 0 Then
            Call CreaTC(profilo, 0, nCont, nVert, xP, yP, rp)

        Else
            'sezione ad I
            Call CreaI(profilo, 0, nCont, nVert, xP, yP, rp)
        End If

    End Sub

    Public Sub CreaI(ByVal profilo As datiProfilo _
        , ByVal punCon As Integer, ByRef nroCon As Integer _
        , ByVal nVertP() As Integer, ByVal XVertP(,) As Double _
        , ByVal YVertP(,) As Double, ByVal RVertP(,) As Double)
        'vertici

        nroCon = 1

        ' ala inf + ala superiore+i 2 lati = 16 vertici
        nVertP(punCon) = 16
        ' A nonzero RVertP(k) sits on the edge from vertex k to k+1, whose ends lie R apart in
        ' both x and y; the four web-root fillets carry -R and all straight edges carry 0.
        RVertP(punCon, 0) = 0.0#
        RVertP(punCon, 1) = 0.0#
        RVertP(punCon, 2) = -profilo.R
        RVertP(punCon, 3) = 0.0#
        RVertP(punCon, 4) = -profilo.R
        RVertP(punCon, 5) = 0.0#
        RVertP(punCon, 6) = 0.0#
        RVertP(punCon, 7) = 0.0#
        RVertP(punCon, 8) = 0.0#
        RVertP(punCon, 9) = 0.0#
        RVertP(punCon, 10) = -profilo.R
        RVertP(punCon, 11) = 0.0#
        RVertP(punCon, 12) = -profilo.R
        RVertP(punCon, 13) = 0.0#
        RVertP(punCon, 14) = 0.0#
        RVertP(punCon, 15) = 0.0#
        RVertP(punCon, 16) = 0.0#
        XVertP(punCon, 0) = 0
        YVertP(punCon, 0) = 0
        'lati
        XVertP(punCon, 1) = 0.0#
        YVertP(punCon, 1) = profilo.e
        XVertP(punCon, 2) = profilo.b / 2 - profilo.a / 2 - profilo.R
        YVertP(punCon, 2) = profilo.e
        XVertP(punCon, 3) = profilo.b / 2 - profilo.a / 2
        YVertP(punCon, 3) = profilo.e + profilo.R
        XVertP(punCon, 4) = profilo.b / 2 - profilo.a / 2
        YVertP(punCon, 4) = profilo.h - profilo.e - profilo.R
        XVertP(punCon, 5) = profilo.b / 2 - profilo.a / 2 - profilo.R
        YVertP(punCon, 5) = profilo.h - profilo.e
        XVertP(punCon, 6) = 0.0#
        YVertP(punCon, 6) = profilo.h - profilo.e
        XVertP(punCon, 7) = 0.0#
        YVertP(punCon, 7) = profilo.h
        XVertP(punCon, 8) = profilo.b
        YVertP(punCon, 8) = profilo.h
        XVertP(punCon, 9) = profilo.b
        YVertP(punCon, 9) = profilo.h - profilo.e
        '
        XVertP(punCon, 10) = profilo.b / 2 + profilo.a / 2 + profilo.R
        YVertP(punCon, 10) = profilo.h - profilo.e
        XVertP(punCon, 11) = profilo.b / 2 + profilo.a / 2
        YVertP(punCon, 11) = profilo.h - profilo.e - profilo.R
        XVertP(punCon, 12) = profilo.b / 2 + profilo.a / 2
        YVertP(punCon, 12) = profilo.e + profilo.R
        XVertP(punCon, 13) = profilo.b / 2 + profilo.a / 2 + profilo.R
        YVertP(punCon, 13) = profilo.e
        '
        XVertP(punCon, 14) = profilo.b
        YVertP(punCon, 14) = profilo.e
        XVertP(punCon, 15) = profilo.b
        YVertP(punCon, 15) = 0.0#
        '
        XVertP(punCon, 16) = 0.0#
        YVertP(punCon, 16) = 0.0#


    End Sub
    ''' <summary>
    ''' Circular tube of outside diameter b and wall a, centred at (b/2, 0) rather than starting at
    ''' y = 0 like the other outlines. Each contour is four points on a circle joined by four arcs,
    ''' radius b/2 outside and b/2 - a inside. The inner points turn the opposite way and carry a
    ''' negative radius. Uses rows punCon and punCon+1, five columns each.
    ''' </summary>
    Public Sub CreaTC(ByVal profilo As datiProfilo _
        , ByVal punCon As Integer, ByRef nroCon As Integer _
        , ByVal nVertP() As Integer, ByVal XVertP(,) As Double _
        , ByVal YVertP(,) As Double, ByVal RVertP(,) As Double)

        'Nro contorni e Nro vertici per contorno
        nroCon = 2
        nVertP(punCon) = 4
        nVertP(punCon + 1) = 4
        'raggio , 4 punti e ritorna al punto iniziale
        RVertP(punCon, 0) = profilo.b / 2
        RVertP(punCon, 1) = profilo.b / 2
        RVertP(punCon, 2) = profilo.b / 2
        RVertP(punCon, 3) = profilo.b / 2
        RVertP(punCon, 4) = 0.0#
        'raggio , 4 punti e ritorna al punto iniziale
        RVertP(punCon + 1, 0) = -(profilo.b / 2 - profilo.a)
        RVertP(punCon + 1, 1) = -(profilo.b / 2 - profilo.a)
        RVertP(punCon + 1, 2) = -(profilo.b / 2 - profilo.a)
        RVertP(punCon + 1, 3) = -(profilo.b / 2 - profilo.a)
        RVertP(punCon + 1, 4) = 0.0#
        'i vertici del contorno
        XVertP(punCon, 0) = 0.0#
        YVertP(punCon, 0) = 0.0#
        XVertP(punCon, 1) = profilo.b / 2
        YVertP(punCon, 1) = profilo.b / 2
        XVertP(punCon, 2) = profilo.b
        YVertP(punCon, 2) = 0.0#
        XVertP(punCon, 3) = profilo.b / 2
        YVertP(punCon, 3) = -profilo.b / 2
        'punto iniziale
        XVertP(punCon, 4) = 0.0#
        YVertP(punCon, 4) = 0.0#
        '' i vertici del contorno interno
        XVertP(punCon + 1, 4) = profilo.a
        YVertP(punCon + 1, 4) = 0.0#
        XVertP(punCon + 1, 3) = profilo.b / 2
        YVertP(punCon + 1, 3) = profilo.b / 2 - profilo.a
        XVertP(punCon + 1, 2) = profilo.b - profilo.a
        YVertP(punCon + 1, 2) = 0.0#
        XVertP(punCon + 1, 1) = profilo.b / 2
        YVertP(punCon + 1, 1) = -profilo.b / 2 + profilo.a
        'punto iniziale
        XVertP(punCon + 1, 0) = profilo.a
        YVertP(punCon + 1, 0) = 0.0#
    End Sub
    ''' <summary>
    ''' Rectangular hollow section: an outer rectangle from (0,0) to (b,h) and an inner one inset by
    ''' a on every side, all edge radii 0 so every corner is sharp. The outer contour goes up the
    ''' left edge first, the inner along its bottom first, so the two turn in opposite directions.
    ''' E.g. b=h=140, a=6 gives an inner rectangle from (6,6) to (134,134).
    ''' </summary>
    Public Sub CreaTQ(ByVal profilo As datiProfilo _
        , ByVal punCon As Integer, ByRef nroCon As Integer _
        , ByVal nVertP() As Integer, ByVal XVertP(,) As Double _
        , ByVal YVertP(,) As Double, ByVal RVertP(,) As Double)
        'nVertP () numero dei vertici per contorno
        'XVertP (,) YVertP (,) cartesiane 
        'RVertP (,) raggio
        't.quadro  T.QUAD 140x140x6

        'Nro contorni e Nro vertici per contorno
        nroCon = 2
        nVertP(punCon) = 4
        nVertP(punCon + 1) = 4
        'raggio , 4 punti e ritorna al punto iniziale
        RVertP(punCon, 0) = 0.0#
        RVertP(punCon, 1) = 0.0#
        RVertP(punCon, 2) = 0.0#
        RVertP(punCon, 3) = 0.0#
        RVertP(punCon, 4) = 0.0#
        'raggio , 4 punti e ritorna al punto iniziale
        RVertP(punCon + 1, 0) = 0.0#
        RVertP(punCon + 1, 1) = 0.0#
        RVertP(punCon + 1, 2) = 0.0#
        RVertP(punCon + 1, 3) = 0.0#
        RVertP(punCon + 1, 4) = 0.0#
        'i vertici del contorno
        XVertP(punCon, 0) = 0.0#
        YVertP(punCon, 0) = 0.0#
        XVertP(punCon, 1) = 0.0#
        YVertP(punCon, 1) = profilo.h
        XVertP(punCon, 2) = profilo.b
        YVertP(punCon, 2) = profilo.h
        XVertP(punCon, 3) = profilo.b
        YVertP(punCon, 3) = 0.0#
        'punto iniziale
        XVertP(punCon, 4) = 0.0#
        YVertP(punCon, 4) = 0.0#
        '' i vertici del contorno interno
        XVertP(punCon + 1, 0) = profilo.a
        YVertP(punCon + 1, 0) = profilo.a
        XVertP(punCon + 1, 1) = profilo.b - profilo.a
        YVertP(punCon + 1, 1) = profilo.a
        XVertP(punCon + 1, 2) = profilo.b - profilo.a
        YVertP(punCon + 1, 2) = profilo.h - profilo.a
        XVertP(punCon + 1, 3) = profilo.a
        YVertP(punCon + 1, 3) = profilo.h - profilo.a
        'punto iniziale
        XVertP(punCon + 1, 4) = profilo.a
        YVertP(punCon + 1, 4) = profilo.a


    End Sub
    ''' <summary>
    ''' Angle outline with its heel at the origin: the vertical leg is h high, the horizontal leg b
    ''' long, both a thick; r1 rounds the two toes and -R the inner root. Nine vertices plus the
    ''' closing one. E.g. b=h=100, a=10, R=12, r1=6 gives the root edge from (10,22) to (22,10) and
    ''' the toe edges from (4,100) to (10,94) and from (94,10) to (100,4).
    ''' </summary>
    Public Sub CreaL(ByVal profilo As datiProfilo _
        , ByVal punCon As Integer, ByRef nroCon As Integer _
        , ByVal nVertP() As Integer, ByVal XVertP(,) As Double _
        , ByVal YVertP(,) As Double, ByVal RVertP(,) As Double)
        'vertici

        nroCon = 1
        nVertP(punCon) = 9
        RVertP(punCon, 0) = 0.0#
        RVertP(punCon, 1) = 0.0#
        ' Positive r1 on the toe edges, negative R on the root edge between vertices 4 and 5.
        RVertP(punCon, 2) = profilo.r1
        RVertP(punCon, 3) = 0.0#
        RVertP(punCon, 4) = -profilo.R
        RVertP(punCon, 5) = 0.0#
        RVertP(punCon, 6) = profilo.r1
        RVertP(punCon, 7) = 0.0#
        RVertP(punCon, 8) = 0.0#
        RVertP(punCon, 9) = 0.0#
        XVertP(punCon, 0) = 0
        YVertP(punCon, 0) = 0
        XVertP(punCon, 1) = 0.0#
        YVertP(punCon, 1) = profilo.h
        XVertP(punCon, 2) = profilo.a - profilo.r1
        YVertP(punCon, 2) = profilo.h
        XVertP(punCon, 3) = profilo.a
        YVertP(punCon, 3) = profilo.h - profilo.r1

        XVertP(punCon, 4) = profilo.a
        YVertP(punCon, 4) = profilo.a + profilo.R

        XVertP(punCon, 5) = profilo.a + profilo.R
        YVertP(punCon, 5) = profilo.a

        XVertP(punCon, 6) = profilo.b - profilo.r1
        YVertP(punCon, 6) = profilo.a
        XVertP(punCon, 7) = profilo.b
        YVertP(punCon, 7) = profilo.a - profilo.r1
        XVertP(punCon, 8) = profilo.b
        YVertP(punCon, 8) = 0.0#
        XVertP(punCon, 9) = 0.0#
        YVertP(punCon, 9) = 0.0#
    End Sub
    ''' <summary>
    ''' Channel outline: the back of the web lies on x = 0 and the flanges reach x = b, with web
    ''' thickness a and flange thickness e measured at x = b/2. The inner flange faces slope by
    ''' 0.08, thinning toward the tips; r1 rounds the toes and -R the web roots. Twelve vertices
    ''' plus the closing one, walked up the back, across the top flange, down the inner web face and
    ''' out along the bottom flange.
    ''' </summary>
    Public Sub CreaC(ByVal profilo As datiProfilo _
        , ByVal punCon As Integer, ByRef nroCon As Integer _
        , ByVal nVertP() As Integer, ByVal XVertP(,) As Double _
        , ByVal YVertP(,) As Double, ByVal RVertP(,) As Double)

        'UPN 80 UPN 280
        'nVertP () numero dei vertici per contorno
        'XVertP (,) YVertP (,) cartesiane 
        'RVertP (,) raggio
        'vertici

        Dim inclinazione As Double = Math.Atan(0.08)
        nroCon = 1
        nVertP(punCon) = 12
        RVertP(punCon, 0) = 0.0#
        RVertP(punCon, 1) = 0.0#
        RVertP(punCon, 2) = 0.0#
        ' r1 sits on the toe edges 3 to 4 and 9 to 10; -R sits on the root edges 5 to 6 and 7 to
        ' 8.
        RVertP(punCon, 3) = profilo.r1
        RVertP(punCon, 4) = 0.0#
        RVertP(punCon, 5) = -profilo.R
        RVertP(punCon, 6) = 0.0#
        RVertP(punCon, 7) = -profilo.R
        RVertP(punCon, 8) = 0.0#
        RVertP(punCon, 9) = profilo.r1
        RVertP(punCon, 10) = 0.0#
        RVertP(punCon, 11) = 0.0#
        RVertP(punCon, 12) = 0.0#

        XVertP(punCon, 0) = 0
        YVertP(punCon, 0) = 0

        XVertP(punCon, 1) = 0.0#
        YVertP(punCon, 1) = profilo.h

        XVertP(punCon, 2) = profilo.b
        YVertP(punCon, 2) = profilo.h

        ' Vertex 4 comes before vertex 3 because 3 takes its height from it; for the same reason 5
        ' precedes 6, 8 precedes 7, and 9 precedes 10. Its x lies r1·sin(inclinazione) beyond b -
        ' r1.
        XVertP(punCon, 4) = profilo.b - profilo.r1 + profilo.r1 * Math.Sin(inclinazione)
        ' The top flange thickness at x is e - (x - b/2)·0.08, measured down from h; e.g. b=80,
        ' e=10 gives 10 at x=40 and 7.6 at x=70.
        YVertP(punCon, 4) = profilo.h - (profilo.e - (XVertP(punCon, 4) - profilo.b / 2) * Math.Tan(inclinazione))

        XVertP(punCon, 3) = profilo.b
        ' Vertex 3 lies on the tip edge x = b, r1·cos(inclinazione) above vertex 4.
        YVertP(punCon, 3) = YVertP(punCon, 4) + profilo.r1 * Math.Cos(inclinazione)

        ' Vertex 5 ends the root fillet on the sloped face, R·(1 - sin) out from the web face;
        ' there the thickness grows to e + (b/2 - x)·0.08.
        XVertP(punCon, 5) = profilo.a + profilo.R * (1 - Math.Sin(inclinazione))
        YVertP(punCon, 5) = profilo.h - (profilo.e + (profilo.b / 2 - XVertP(punCon, 5)) * Math.Tan(inclinazione))
        '

        XVertP(punCon, 6) = profilo.a
        ' Vertex 6 lies on the inner web face x = a, R·cos(inclinazione) below vertex 5.
        YVertP(punCon, 6) = YVertP(punCon, 5) - profilo.R * Math.Cos(inclinazione)

        XVertP(punCon, 8) = profilo.a + profilo.R * (1 - Math.Sin(inclinazione))
        ' The bottom flange mirrors the top: its inner face stands e + (b/2 - x)·0.08 above y = 0.
        YVertP(punCon, 8) = profilo.e + profilo.b / 2 * Math.Tan(inclinazione) - XVertP(punCon, 8) * Math.Tan(inclinazione)

        XVertP(punCon, 7) = profilo.a
        ' Vertex 7 lies on the web face R·cos(inclinazione) above vertex 8, so the web face runs
        ' from vertex 6 down to vertex 7.
        YVertP(punCon, 7) = YVertP(punCon, 8) + profilo.R * Math.Cos(inclinazione)

        XVertP(punCon, 9) = profilo.b - profilo.r1 + profilo.r1 * Math.Sin(inclinazione)
        ' At the bottom toe the inner face is e - (x - b/2)·0.08 high, the mirror of vertex 4.
        YVertP(punCon, 9) = profilo.e - (XVertP(punCon, 9) - profilo.b / 2) * Math.Tan(inclinazione)

        XVertP(punCon, 10) = profilo.b
        ' Vertex 10 lies on the tip edge r1·cos(inclinazione) below vertex 9.
        YVertP(punCon, 10) = YVertP(punCon, 9) - profilo.r1 * Math.Cos(inclinazione)

        XVertP(punCon, 11) = profilo.b
        YVertP(punCon, 11) = 0.0#

        ' The closing vertex repeats the origin; the edges from 10 to 11 and on to the origin are
        ' straight.
        XVertP(punCon, 12) = 0.0#
        YVertP(punCon, 12) = 0.0#
    End Sub

End Module
End Namespace

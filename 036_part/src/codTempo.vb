Namespace p_gest
Public Module codTempo
    ''' <summary>
    ''' Builds a six-digit code from rel and the current local time to the minute, so the same rel
    ''' gives a new code each minute; anticipa = 1 builds the code for the minute before.
    ''' </summary>
    Function idt_tempo_(ByVal rel As Double, Optional ByVal anticipa As Integer = 0) As String
        Dim anno As Double
        Dim mese As Double
        Dim giorno As Double
        Dim ora As Double
        Dim minuto As Double
        Dim idt As String

        anno = Val(Format(Now, "yyyy"))
        mese = Val(Format(Now, "MM"))
        giorno = Val(Format(Now, "dd"))
        ora = Val(Format(Now, "HH"))
        minuto = Val(Format(Now, "mm"))
        idt = idt_azione_(rel, anno, mese, giorno, ora, minuto, anticipa)
        idt_tempo_ = idt

    End Function
    ''' <summary>
    ''' Mixes rel and the date parts with a fixed factor, then keeps the first six decimal digits of
    ''' the fractional part of the result.
    ''' </summary>
    Private Function idt_azione_(ByVal rel As Double, ByVal anno As Double, ByVal mese As Double, ByVal giorno As Double, ByVal ora As Double, ByVal minuto As Double, ByVal anticipa As Integer) As String
        Dim calcola As Double
        Dim i As Integer
        Dim idtit As String
        Dim idataz As String

        If anticipa = 1 Then
            minuto = minuto - 1
            If minuto = -1 Then
                minuto = 59
                ora = ora - 1
            End If
        End If
        rel = rel * 1.1254687
        anno = anno * 1.1254687
        mese = mese + 1.1254687
        giorno = giorno + 1.1254687
        ora = ora + 1.1254687
        minuto = minuto + 1.1254687
        calcola = (anno * mese * giorno * rel) / ora / minuto
        idataz = ""
        ' Each pass drops the integer part, shifts one digit left and appends it, so 12.3456789
        ' yields "345678".
        For i = 0 To 5
            calcola = calcola - Int(calcola)
            calcola = calcola * 10
            idataz = idataz & CStr(Int(calcola))
        Next
        idtit = idataz

        idt_azione_ = idtit
    End Function
    ''' <summary>
    ''' Returns 1 only when IDM holds "_chisono_", RCO equals rel and IDT matches the code for the
    ''' current or previous minute, and returns 0 otherwise.
    ''' </summary>
    Function idt_controllo_(ByVal rel As Double, ByVal chisono As Integer, ByVal rigacomando As String) As Integer
        Dim result As Integer
        Dim condivisione As String
        Dim idconf As String
        Dim rel1 As Double
        Dim varstring As String
        Dim appo As String

        result = 0
        If (VarBan.VarieBanali.estraistringadatesto_(rigacomando, "IDM", idconf, "=", "|")) = 0 Then
            GoTo fine
        End If
        ' The underscores keep chisono 1 from matching "_12_".
        condivisione = "_" & CStr(chisono) & "_"
        If InStr(idconf, condivisione) = 0 Then
            GoTo fine
        End If
        If (VarBan.VarieBanali.estraistringadatesto_(rigacomando, "RCO", varstring, "=", "|") = 0) Then
            GoTo fine
        End If
        rel1 = Val(varstring)
        If (rel <> rel1) Then
            GoTo fine
        End If
        If (VarBan.VarieBanali.estraistringadatesto_(rigacomando, "IDT", appo, "=", "|")) > 0 Then
            If appo = idt_tempo_(rel, 0) Then
                result = 1
            ElseIf appo = idt_tempo_(rel, 1) Then
                result = 1
            End If
        End If
fine:
        idt_controllo_ = result
    End Function


End Module
End Namespace

''' <summary>
''' Builds a six-digit code from the current date and time, to the minute, mixed with a number rel,
''' and checks a command-line string against that code. idt_tempo_ reads the clock and idt_azione_
''' does the arithmetic. idt_controllo_ pulls the IDM, RCO and IDT fields and accepts an IDT that
''' matches the code for the current minute or for the previous minute.
''' </summary>
Public Module codTempo
    Public Function idt_tempo_(ByVal rel As Double, Optional ByVal anticipa As Integer = 0) As String
        Dim ris$
        Dim anno#, mese#, giorno#, ora#, minuto#
        anno = Val(Format(Now, "yyyy"))
        mese = Val(Format(Now, "MM"))
        giorno = Val(Format(Now, "dd"))
        ora = Val(Format(Now, "HH"))
        minuto = Val(Format(Now, "mm"))
        ris = idt_azione_(rel, anno, mese, giorno, ora, minuto, anticipa)
        Return (ris)
    End Function

    Private Function idt_azione_(ByVal rel As Double, ByVal anno As Double, ByVal mese As Double, ByVal giorno As Double, ByVal ora As Double, ByVal minuto As Double, ByVal anticipa As Integer) As String
        ' Steps back one minute. Minute 0 becomes 59 and the hour drops by one, while the date
        ' fields stay as they are.
        If anticipa = 1 Then
            minuto -= 1
            If minuto = -1 Then minuto = 59 : ora -= 1
        End If
        ' Adding the constant keeps ora and minuto above zero, so the divisions below never divide
        ' by zero. For example, minute 0 becomes 1.1254687.
        rel *= 1.1254687 : anno *= 1.1254687 : mese += 1.1254687 : giorno += 1.1254687 : ora += 1.1254687 : minuto += 1.1254687
        Dim totale#, aax$
        Dim stempo$, nu%
        totale = anno * mese * giorno * rel / ora / minuto
        stempo = ""
        ' Each pass drops the integer part and moves the next decimal digit in front of the point.
        ' For example, 0.4567891 gives "456789", give or take floating-point error.
        For nu = 0 To 5
            totale -= Int(totale)
            totale *= 10
            stempo &= Int(totale)
        Next
        aax = stempo
        Return (aax)
    End Function

    Public Function idt_controllo_(ByVal rel As Double, ByVal chisono As Integer, ByVal rigacomando As String) As Integer
        Dim idt$, xx%
        idt = "" : xx = 0
        Dim acceso$
        ' If a field is not found, the function exits and returns the default 0.
        If VarBan.VarieBanali.estraistringadatesto_(rigacomando, "IDM", idt, "=", "|") = 0 Then Exit Function
        ' IDM must contain chisono between underscores. For example, chisono 7 needs "_7_".
        acceso = "_" & chisono & "_"
        If InStr(idt, acceso) = 0 Then Exit Function
        If VarBan.VarieBanali.estraistringadatesto_(rigacomando, "RCO", idt, "=", "|") = 0 Then Exit Function
        If rel <> Val(idt) Then Exit Function
        If VarBan.VarieBanali.estraistringadatesto_(rigacomando, "IDT", idt, "=", "|") = 0 Then Exit Function
        If idt = idt_tempo_(rel) Then xx = 1 : GoTo caso_si
        ' The check for the previous minute accepts a code that was made just before the minute
        ' changed.
        If idt = idt_tempo_(rel, 1) Then xx = 1
caso_si:
        idt_controllo_ = xx
    End Function

End Module

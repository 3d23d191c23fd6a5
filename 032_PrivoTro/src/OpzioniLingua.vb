' Reads and changes the Windows decimal and thousands separators, both for plain numbers and for
' currency, and starts the program's main window. Writes go to the system default locale and are
' then announced to all top-level windows with a setting-change broadcast. Reads come from the
' user default locale. Both routines return an empty string on success, or otherwise a short text
' naming the first step that failed.
Imports System.Runtime.InteropServices
Imports System.Text

Module OpzioniLingua

    Friend Const TITOLOPROG As String = "IS OpzioniLingua"

    Private Declare Function SendMessageTimeout Lib "user32" Alias "SendMessageTimeoutA" (ByVal hwnd As Int32, ByVal msg As Int32, ByVal wParam As Int32, ByVal lParam As Int32, _
                                                                                         ByVal fuFlags As Int32, ByVal uTimeout As Int32, ByVal lpdwResult As Int32) As Int32
    Private Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Int32, ByVal LCType As Int32, ByVal lpLCData As String) As Boolean
    Private Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Int32, ByVal LCType As Int32, ByVal lpLCData As StringBuilder, ByVal cchData As Int32) As Int32
    Private Declare Function GetSystemDefaultLCID Lib "kernel32" () As Int32
    Private Declare Function GetUserDefaultLCID Lib "kernel32" () As Int32

    ''' <summary>
    ''' These LCType codes are passed to SetLocaleInfo and GetLocaleInfo to choose which separator
    ''' is read or written.
    ''' </summary>
    Private Const LOCALE_SDECIMAL = &HE
    Private Const LOCALE_STHOUSAND = &HF
    Private Const LOCALE_SMONDECIMALSEP = &H16
    Private Const LOCALE_SMONTHOUSANDSEP = &H17
    Private Const WM_SETTINGCHANGE As Int32 = &H1A
    Private Const HWND_BROADCAST As Int32 = &HFFFF
    ''' <summary>
    ''' Sending to HWND_BROADCAST reaches every top-level window, and SMTO_ABORTIFHUNG stops a hung
    ''' window from stalling the broadcast.
    ''' </summary>
    Private Const SMTO_ABORTIFHUNG As Int32 = &H2

    ''' <summary>
    ''' Shows the Principale form and runs the message loop until that form closes.
    ''' </summary>
    <STAThread()> _
    Sub Main()
        Application.EnableVisualStyles()
        Application.DoEvents()
        Dim f As Principale = New Principale()
        Application.Run(f)
    End Sub

    Friend Function ImpostaFormatoNumeriPerPrinera() As String
        ' Uses a period as the decimal separator and a space as the thousands separator, the same
        ' for numbers and for currency.
        Return ImpostaFormatoNumeri(".", " ", ".", " ")
    End Function

    Friend Function ImpostaFormatoNumeri(ByVal num_sde As String, ByVal num_src As String, ByVal val_sde As String, ByVal val_src As String) As String
        Dim lpdwResult As Int32 = Nothing
        Dim Locale As Int32 = GetSystemDefaultLCID()

        ' Each separator is written in turn, and the first failure returns at once, so separators
        ' already written stay changed and later ones are never attempted.
        If Not SetLocaleInfo(Locale, LOCALE_SDECIMAL, num_sde) Then Return "Failed LOCALE_SDECIMAL"
        If Not SetLocaleInfo(Locale, LOCALE_STHOUSAND, num_src) Then Return "Failed LOCALE_STHOUSAND"
        If Not SetLocaleInfo(Locale, LOCALE_SMONDECIMALSEP, val_sde) Then Return "Failed LOCALE_SMONDECIMALSEP"
        If Not SetLocaleInfo(Locale, LOCALE_SMONTHOUSANDSEP, val_src) Then Return "Failed LOCALE_SMONTHOUSANDSEP"

        ' The broadcast lets running programs reload the locale settings, and a zero return counts
        ' as failure even though all four values were already written.
        If SendMessageTimeout(HWND_BROADCAST, WM_SETTINGCHANGE, 0, Nothing, SMTO_ABORTIFHUNG, 2000, lpdwResult) = 0 Then Return "Failed WM_SETTINGCHANGE"
        Return String.Empty
    End Function

    Friend Function RecuperaFormatoNumeri(ByRef num_sde As String, ByRef num_src As String, ByRef val_sde As String, ByRef val_src As String) As String
        Dim ret_len As Int32
        Dim Locale As Int32 = GetUserDefaultLCID()
        Dim ret_str As New StringBuilder(256)

        ' GetLocaleInfo counts the terminating null in its return value, so Substring drops the
        ' last character: for a comma it returns 2, and num_sde becomes ",". A zero return means
        ' the query failed.
        ret_len = GetLocaleInfo(Locale, LOCALE_SDECIMAL, ret_str, ret_str.Capacity)
        If ret_len > 0 Then num_sde = ret_str.ToString().Substring(0, ret_len - 1) Else Return "Failed LOCALE_SDECIMAL"
        ret_str = New StringBuilder(256)
        ret_len = GetLocaleInfo(Locale, LOCALE_STHOUSAND, ret_str, ret_str.Capacity)
        If ret_len > 0 Then num_src = ret_str.ToString().Substring(0, ret_len - 1) Else Return "Failed LOCALE_STHOUSAND"
        ret_str = New StringBuilder(256)
        ret_len = GetLocaleInfo(Locale, LOCALE_SMONDECIMALSEP, ret_str, ret_str.Capacity)
        If ret_len > 0 Then val_sde = ret_str.ToString().Substring(0, ret_len - 1) Else Return "Failed LOCALE_SMONDECIMALSEP"
        ret_str = New StringBuilder(256)
        ret_len = GetLocaleInfo(Locale, LOCALE_SMONTHOUSANDSEP, ret_str, ret_str.Capacity)
        ' On failure, separators read earlier keep their new values in the ByRef arguments, and
        ' later ones are left as the caller passed them.
        If ret_len > 0 Then val_src = ret_str.ToString().Substring(0, ret_len - 1) Else Return "Failed LOCALE_SMONTHOUSANDSEP"

        Return String.Empty
    End Function

End Module

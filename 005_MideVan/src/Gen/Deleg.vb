''' <summary>
''' Delegati di uso generale (per esempio per Control.Invoke).
''' </summary>
Public NotInheritable Class Deleg

    ''' <summary>Procedura senza argomenti.</summary>
    Public Delegate Sub SubVoid()

End Class

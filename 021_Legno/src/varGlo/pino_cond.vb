' Holds one assembly-wide string constant in a module, usable without qualification.
Namespace varGlo
Module pino_cond
    ''' <summary>
    ''' Const, so callers compile its value in directly.
    ''' </summary>
    Friend Const RELEASE_CORRENTE As String = "17"


End Module
End Namespace

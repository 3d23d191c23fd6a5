' Defines one Friend string constant, visible only inside this assembly.
Namespace varGlo
    Module pino_cond
        Friend Const RELEASE_CORRENTE As String = "16"
    End Module


End Namespace

' Holds the current release number as a shared string constant.
Namespace varGlo
Module pino_cond

    Friend Const RELEASE_CORRENTE As String = "16"

End Module
End Namespace

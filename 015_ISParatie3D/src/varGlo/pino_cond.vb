' Module holding the shared constant RELEASE_CORRENTE, set to "12".
Imports IS_XNA
Imports Microsoft.Xna.Framework.Content

Namespace varGlo
Module pino_cond

    'Files grafici
    Friend Const RELEASE_CORRENTE = "12"


End Module
End Namespace

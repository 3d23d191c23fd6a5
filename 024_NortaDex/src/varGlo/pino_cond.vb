' Holds the current release number as a Friend constant, readable anywhere in the assembly.
Namespace varGlo

    Friend Module pino_cond

#Region "NUMERO RELEASE"
        ' ''' <summary>
        ' ''' Release CORRENTE
        ' ''' </summary>
        ' ''' <remarks>GLOBALE</remarks>
        Friend Const RELEASE_CORRENTE = "16"

#End Region

    End Module

End Namespace

''' <summary>
''' Settings of the compiled release, shared by the programs (this one file is compiled into each
''' program that calls parametricompilazione): a release build runs protected, without debug and
''' without the beta-test mark.
''' </summary>
Module Compilare_cond
    Private Const CMP_PROTEZIONE As Integer = 0
    Private Const CMP_DEBUG As Integer = 0
    Private Const CMP_BETATEST As Boolean = False

    ''' <summary>
    ''' Gives the protection level (0: the launch code is checked) and the debug level of this
    ''' build; True when it is a beta test. The command line DatiCnd is left as it is.
    ''' </summary>
    Public Function parametricompilazione(ByRef parprote As Integer, ByRef pardebug As Integer, ByRef DatiCnd As String) As Boolean
        parprote = CMP_PROTEZIONE
        pardebug = CMP_DEBUG
        Return CMP_BETATEST
    End Function

End Module

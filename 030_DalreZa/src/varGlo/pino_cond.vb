Namespace varGlo
''' <summary>
''' Release number kept as text and not linked to the assembly versions, so both are changed by
''' hand; any textual ordering puts "9" after "19".
''' </summary>
Friend Module pino_cond
    ' File per quickfix DDC pubblicazioni

    ' ######################################################################
    ' ################## ATTENZIONE  #######################################################################
    ' ################## RICORDARSI DI  CAMBIARE IN PoforVB.sln  LE VERSIONI ASSEMBLY 
    ' ################## RICORDARSI DI  CAMBIARE IN PoforVB.sln  LE VERSIONI ASSEMBLY 
    ' ################## RICORDARSI DI  CAMBIARE IN PoforVB.sln  LE VERSIONI ASSEMBLY 
    ' ################## RICORDARSI DI  CAMBIARE IN PoforVB.sln  LE VERSIONI ASSEMBLY 
    ' ################## RICORDARSI DI  CAMBIARE IN PoforVB.sln  LE VERSIONI ASSEMBLY 
    ' ######################################################################
    Friend Const RELEASE_CORRENTE As String = "19"


End Module
End Namespace

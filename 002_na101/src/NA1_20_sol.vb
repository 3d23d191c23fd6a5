''' <summary>
''' Database dei sestetti di sollecitazione del nodo (N, Ty, Tz, Mt, My, Mz nel sistema locale della
''' piastra: daN e daNcm). locale = 1 per i sestetti inseriti dall'utente, 0 per quelli importati dal
''' modello 3D: in tal caso descr porta "|Cas=..|ses=..|Nod=..|" e sono conservati i nodi 3D e i casi
''' di carico attivi da cui provengono.
''' </summary>
Public Class NA1_20_sol
    Public Numero As Integer = 0
    Public Nr(NA1_30_MAXSOL) As Double
    Public Ty(NA1_30_MAXSOL) As Double
    Public Tz(NA1_30_MAXSOL) As Double
    Public MomT(NA1_30_MAXSOL) As Double
    Public MomY(NA1_30_MAXSOL) As Double
    Public MomZ(NA1_30_MAXSOL) As Double
    Public descr(NA1_30_MAXSOL) As String
    Public locale As Integer = 1

    '---------------------------------------------------------- provenienza dal 3D
    Public nronod_3d As Integer = 0
    Public nomnod_3d(NA1_30_MAXNOD_3D) As Integer
    Public cas_attivo_3d(NA1_30_MAXCAS_3D) As Integer
End Class

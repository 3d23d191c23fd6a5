''' <summary>
''' Forze all'estremo di un'asta riportate nel sistema di riferimento dei risultati: i versori del
''' sistema locale dell'asta e quelli dei risultati sono dati nel sistema globale, l'origine dei
''' risultati rispetto al nodo su cui le forze agiscono, per il trasporto dei momenti.
''' </summary>
Module SistRif_forze_cond
    Private SRF31_origine(2) As Double
    Private SRF31_locale(2, 2) As Double
    Private SRF31_risultati(2, 2) As Double
    Private SRF31_segno As Double = 1

    ''' <param name="interne">1: le forze date sono le sollecitazioni interne della sezione
    ''' d'estremo; 0: sono già forze dell'asta sul nodo.</param>
    ''' <param name="verso">0: il nodo è il primo estremo dell'asta, 1 il secondo.</param>
    ''' <param name="reazioni">1: le reazioni del nodo sull'asta anziché le azioni dell'asta sul
    ''' nodo.</param>
    Public Sub SRF41_imposta_riferimenti(ByVal origine() As Double, ByVal versx() As Double, ByVal versy() As Double, ByVal versz() As Double, _
                                         ByVal vers_i() As Double, ByVal vers_j() As Double, ByVal vers_k() As Double, _
                                         ByVal interne As Integer, ByVal verso As Integer, ByVal reazioni As Integer)
        For ID As Integer = 0 To 2
            SRF31_origine(ID) = origine(ID)
            SRF31_locale(0, ID) = versx(ID)
            SRF31_locale(1, ID) = versy(ID)
            SRF31_locale(2, ID) = versz(ID)
            SRF31_risultati(0, ID) = vers_i(ID)
            SRF31_risultati(1, ID) = vers_j(ID)
            SRF31_risultati(2, ID) = vers_k(ID)
        Next
        ' sollecitazioni interne positive: sul nodo del primo estremo agiscono con il loro segno,
        ' su quello del secondo con il segno opposto
        SRF31_segno = 1
        If interne = 1 And verso = 1 Then SRF31_segno = -1
        If reazioni = 1 Then SRF31_segno = -SRF31_segno
    End Sub

    ''' <summary>
    ''' Forze e momenti (nel sistema locale dell'asta) risultanti nel sistema dei risultati, con i
    ''' momenti trasportati nell'origine: M + (nodo - origine) x F.
    ''' </summary>
    Public Sub SRF42_forze_risultanti(ByVal forze() As Double, ByVal momenti() As Double, ByVal forzeR() As Double, ByVal momentiR() As Double)
        Dim F(2) As Double, M(2) As Double, braccio(2) As Double, trasporto(2) As Double
        For ID As Integer = 0 To 2
            For IL As Integer = 0 To 2
                F(ID) += SRF31_segno * forze(IL) * SRF31_locale(IL, ID)
                M(ID) += SRF31_segno * momenti(IL) * SRF31_locale(IL, ID)
            Next
            braccio(ID) = -SRF31_origine(ID)
        Next
        v3d.VettoriSpazio_cond.ProdottoVettoriale(braccio, F, trasporto)
        For ID As Integer = 0 To 2
            forzeR(ID) = 0
            momentiR(ID) = 0
            For IG As Integer = 0 To 2
                forzeR(ID) += F(IG) * SRF31_risultati(ID, IG)
                momentiR(ID) += (M(IG) + trasporto(IG)) * SRF31_risultati(ID, IG)
            Next
        Next
    End Sub
End Module

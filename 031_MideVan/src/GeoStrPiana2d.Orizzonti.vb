Partial Public Class GeoStrPiana2d

    ''' <summary>Retta del bordo superiore dello strato ind: punto all'ascissa centrale e direzione.</summary>
    Private Sub StrOrizzonteSup(ByVal ind As Integer, ByRef p As G2dPunto, ByRef v As G2dVettore)
        Dim ang As Double = StrInclinazioneRad
        p = New G2dPunto(m_xc, StrZ0(ind))
        v = New G2dVettore(Math.Cos(ang), Math.Sin(ang))
    End Sub

    ''' <summary>
    ''' Retta del bordo inferiore dello strato ind, parallela ai bordi superiori: la sommità dello
    ''' strato seguente o, per l'ultimo, la sommità abbassata di HUltimo.
    ''' </summary>
    Private Sub StrOrizzonteInf(ByVal ind As Integer, ByRef p As G2dPunto, ByRef v As G2dVettore)
        Dim ang As Double = StrInclinazioneRad
        p = New G2dPunto(m_xc, StrZ1(ind))
        v = New G2dVettore(Math.Cos(ang), Math.Sin(ang))
    End Sub

    ''' <summary>Retta orizzontale della superficie libera della falda ind.</summary>
    Private Sub FalOrizzonteSup(ByVal ind As Integer, ByRef p As G2dPunto, ByRef v As G2dVettore)
        p = New G2dPunto(m_xc, m_falde(ind).z0)
        v = New G2dVettore(1.0, 0.0)
    End Sub

    ''' <summary>Retta orizzontale della base della falda ind.</summary>
    Private Sub FalOrizzonteInf(ByVal ind As Integer, ByRef p As G2dPunto, ByRef v As G2dVettore)
        p = New G2dPunto(m_xc, m_falde(ind).z1)
        v = New G2dVettore(1.0, 0.0)
    End Sub

End Class

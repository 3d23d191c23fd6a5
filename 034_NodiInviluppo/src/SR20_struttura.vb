''' <summary>
''' Sistema di riferimento 0 (della vista) rispetto al sistema 1 (globale della struttura), dato
''' da tre angoli in gradi e dall'origine del sistema 0 nelle coordinate del sistema 1. Le colonne
''' di R sono i versori del sistema 0 e X0 = R' (X1 - Xo1), con R' = Rz(precessione) Rx(nutazione)
''' Rz(rotazione): il punto è ruotato prima attorno a Z della rotazione, poi attorno a X della
''' nutazione, poi attorno a Z della precessione.
''' </summary>
Public Class SR20_struttura
    Private SR31_Xo1(2) As Double
    Private SR31_R(2, 2) As Double

    Public Sub New()
        SR33_imposta_A0(0, 0, 0)
    End Sub

    Public Sub SR33_imposta_A0(ByVal precessione As Double, ByVal nutazione As Double, ByVal rotazione As Double)
        Dim a As Double = precessione * Math.PI / 180, b As Double = nutazione * Math.PI / 180, c As Double = rotazione * Math.PI / 180
        ' R' = Rz(a) Rx(b) Rz(c)
        SR31_R(0, 0) = Math.Cos(a) * Math.Cos(c) - Math.Sin(a) * Math.Cos(b) * Math.Sin(c)
        SR31_R(1, 0) = -Math.Cos(a) * Math.Sin(c) - Math.Sin(a) * Math.Cos(b) * Math.Cos(c)
        SR31_R(2, 0) = Math.Sin(a) * Math.Sin(b)
        SR31_R(0, 1) = Math.Sin(a) * Math.Cos(c) + Math.Cos(a) * Math.Cos(b) * Math.Sin(c)
        SR31_R(1, 1) = -Math.Sin(a) * Math.Sin(c) + Math.Cos(a) * Math.Cos(b) * Math.Cos(c)
        SR31_R(2, 1) = -Math.Cos(a) * Math.Sin(b)
        SR31_R(0, 2) = Math.Sin(b) * Math.Sin(c)
        SR31_R(1, 2) = Math.Sin(b) * Math.Cos(c)
        SR31_R(2, 2) = Math.Cos(b)
    End Sub

    Public Sub SR33_imposta_Xo1_daX1o(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double)
        SR31_Xo1(0) = x1
        SR31_Xo1(1) = y1
        SR31_Xo1(2) = z1
    End Sub

    ''' <summary>
    ''' Componente (0, 1 o 2) nel sistema 0 del punto dato nel sistema 1.
    ''' </summary>
    Public Function SR32_X0_(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal componente As Integer) As Double
        Return SR31_R(0, componente) * (x1 - SR31_Xo1(0)) + SR31_R(1, componente) * (y1 - SR31_Xo1(1)) + SR31_R(2, componente) * (z1 - SR31_Xo1(2))
    End Function
End Class

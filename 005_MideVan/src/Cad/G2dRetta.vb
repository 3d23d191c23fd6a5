''' <summary>
''' Retta per il punto p0 con la direzione v0.
''' </summary>
<Serializable()> _
Public NotInheritable Class G2dRetta

  Private m_p0 As G2dPunto
  Private m_v0 As G2dVettore

  Public Sub New(ByVal p0 As G2dPunto, ByVal v0 As G2dVettore)
    m_p0 = p0
    m_v0 = v0
  End Sub

  ''' <summary>
  ''' Retta per il punto (x0, y0) con la direzione (u0, v0).
  ''' </summary>
  Public Sub New(ByVal x0 As Double, ByVal y0 As Double, ByVal u0 As Double, ByVal v0 As Double)
    Me.New(New G2dPunto(x0, y0), New G2dVettore(u0, v0))
  End Sub

  Public Property p0() As G2dPunto
    Get
      Return m_p0
    End Get
    Set(ByVal value As G2dPunto)
      m_p0 = value
    End Set
  End Property

  Public Property v0() As G2dVettore
    Get
      Return m_v0
    End Get
    Set(ByVal value As G2dVettore)
      m_v0 = value
    End Set
  End Property

End Class

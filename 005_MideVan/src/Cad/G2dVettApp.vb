''' <summary>
''' Vettore applicato: un vettore con un punto della sua retta d'azione. La somma di vettori
''' applicati è la risultante, applicata sulla retta d'azione che dà lo stesso momento.
''' </summary>
<Serializable()> _
Public Structure G2dVettApp

  Private m_p As G2dPunto
  Private m_v As G2dVettore

  Public Sub New(ByVal p As G2dPunto, ByVal v As G2dVettore)
    m_p = p
    m_v = v
  End Sub

  ''' <summary>
  ''' Vettore di componenti (u, v) applicato nel punto p.
  ''' </summary>
  Public Sub New(ByVal p As G2dPunto, ByVal u As Double, ByVal v As Double)
    Me.New(p, New G2dVettore(u, v))
  End Sub

  ''' <summary>
  ''' Vettore nullo applicato nell'origine.
  ''' </summary>
  Public Shared ReadOnly Property Zero() As G2dVettApp
    Get
      Return New G2dVettApp(G2dPunto.Zero, G2dVettore.Zero)
    End Get
  End Property

  ''' <summary>
  ''' Punto di applicazione.
  ''' </summary>
  Public ReadOnly Property Punto() As G2dPunto
    Get
      Return m_p
    End Get
  End Property

  Public ReadOnly Property Vettore() As G2dVettore
    Get
      Return m_v
    End Get
  End Property

  ''' <summary>
  ''' Momento rispetto all'origine (positivo antiorario).
  ''' </summary>
  Private ReadOnly Property Momento() As Double
    Get
      Return m_p.x * m_v.v - m_p.y * m_v.u
    End Get
  End Property

  ''' <summary>
  ''' Risultante di a e b, applicata nel punto della sua retta d'azione più vicino all'origine;
  ''' con risultante nulla, nel punto di a.
  ''' </summary>
  Public Shared Operator +(ByVal a As G2dVettApp, ByVal b As G2dVettApp) As G2dVettApp
    Dim r As G2dVettore = a.m_v + b.m_v
    If r.Nullo() Then Return New G2dVettApp(a.m_p, r)
    Dim m As Double = a.Momento + b.Momento
    Return New G2dVettApp(New G2dPunto(m * r.v / r.Modulo2, -m * r.u / r.Modulo2), r)
  End Operator

End Structure

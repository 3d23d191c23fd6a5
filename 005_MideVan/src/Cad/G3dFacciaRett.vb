''' <summary>
''' Faccia rettangolare nello spazio: centro, versori paralleli alla base e all'altezza e le due
''' dimensioni.
''' </summary>
<Serializable()> _
Public NotInheritable Class G3dFacciaRett

  ''' <summary>
  ''' Stored exactly as given and never changed: the constructor does not normalise the two
  ''' direction vectors, check that they are perpendicular, or check that the sizes are positive.
  ''' </summary>
  Private ReadOnly m_c As G3dPunto
  Private ReadOnly m_vb As G3dVettore
  Private ReadOnly m_va As G3dVettore
  ''' <summary>
  ''' Size measured along m_vb.
  ''' </summary>
  Private ReadOnly m_b As Double
  ''' <summary>
  ''' Size measured along m_va.
  ''' </summary>
  Private ReadOnly m_h As Double

  Public Sub New(ByVal centro As G3dPunto, ByVal vbase As G3dVettore, ByVal valtezza As G3dVettore, ByVal base As Double, ByVal altezza As Double)
    m_c = centro
    m_vb = vbase
    m_va = valtezza
    m_b = base
    m_h = altezza
  End Sub

  Public ReadOnly Property Centro() As G3dPunto
    Get
      Return m_c
    End Get
  End Property

  Public ReadOnly Property VersoreParalleloBase() As G3dVettore
    Get
      Return m_vb
    End Get
  End Property

  Public ReadOnly Property VersoreParalleloAltezza() As G3dVettore
    Get
      Return m_va
    End Get
  End Property

  Public ReadOnly Property Base() As Double
    Get
      Return m_b
    End Get
  End Property

  Public ReadOnly Property Altezza() As Double
    Get
      Return m_h
    End Get
  End Property

End Class

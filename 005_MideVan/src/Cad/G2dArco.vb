''' <summary>
''' Arco di circonferenza: per tre punti (dal primo al terzo passando per il secondo) o dato il
''' centro, il punto iniziale e quello finale (in senso antiorario).
''' </summary>
<Serializable()> _
Public NotInheritable Class G2dArco

  Private m_c As G2dPunto
  Private m_r As Double
  Private m_a0 As Double
  Private m_da As Double
  Private m_p0 As G2dPunto
  Private m_p1 As G2dPunto
  Private m_ok As Boolean

  ''' <summary>
  ''' Arco per i punti p0, p1 e p2; con cen = True p0 è il centro e l'arco va da p1 alla
  ''' direzione di p2 in senso antiorario.
  ''' </summary>
  Public Sub New(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal p2 As G2dPunto, ByVal cen As Boolean)
    If cen Then
      m_c = p0
      m_r = G2d.DistanzaPuntoPunto(p0, p1)
      m_a0 = Math.Atan2(p1.y - p0.y, p1.x - p0.x)
      m_da = Angolo02pi(Math.Atan2(p2.y - p0.y, p2.x - p0.x) - m_a0)
      m_p0 = p1
      m_p1 = New G2dPunto(m_c.x + m_r * Math.Cos(m_a0 + m_da), m_c.y + m_r * Math.Sin(m_a0 + m_da))
      m_ok = m_r > 0
      Exit Sub
    End If
    m_p0 = p0
    m_p1 = p2
    ' centro della circonferenza per i tre punti
    Dim d As Double = 2 * ((p1.x - p0.x) * (p2.y - p0.y) - (p1.y - p0.y) * (p2.x - p0.x))
    If Math.Abs(d) <= 0.000000000001 * Math.Max(G2d.DistanzaPuntoPunto2(p0, p2), 1.0E-300) Then
      m_ok = False
      Exit Sub
    End If
    Dim b1 As Double = (p1.x - p0.x) ^ 2 + (p1.y - p0.y) ^ 2
    Dim b2 As Double = (p2.x - p0.x) ^ 2 + (p2.y - p0.y) ^ 2
    Dim ux As Double = ((p2.y - p0.y) * b1 - (p1.y - p0.y) * b2) / d
    Dim uy As Double = ((p1.x - p0.x) * b2 - (p2.x - p0.x) * b1) / d
    m_c = New G2dPunto(p0.x + ux, p0.y + uy)
    m_r = Math.Sqrt(ux * ux + uy * uy)
    m_a0 = Math.Atan2(p0.y - m_c.y, p0.x - m_c.x)
    Dim am As Double = Angolo02pi(Math.Atan2(p1.y - m_c.y, p1.x - m_c.x) - m_a0)
    m_da = Angolo02pi(Math.Atan2(p2.y - m_c.y, p2.x - m_c.x) - m_a0)
    ' il punto intermedio deve cadere nell'arco: altrimenti l'arco gira in senso orario
    If am > m_da Then m_da -= 2 * Math.PI
    m_ok = True
  End Sub

  Private Shared Function Angolo02pi(ByVal a As Double) As Double
    a = a Mod (2 * Math.PI)
    If a < 0 Then a += 2 * Math.PI
    Return a
  End Function

  ''' <summary>
  ''' False se i punti sono allineati: l'arco degenera nel segmento dal primo all'ultimo.
  ''' </summary>
  Public ReadOnly Property Valido() As Boolean
    Get
      Return m_ok
    End Get
  End Property

  Public ReadOnly Property Centro() As G2dPunto
    Get
      Return m_c
    End Get
  End Property

  Public ReadOnly Property Raggio() As Double
    Get
      Return m_r
    End Get
  End Property

  ''' <summary>
  ''' Angolo iniziale [rad].
  ''' </summary>
  Public ReadOnly Property AngoloIniziale() As Double
    Get
      Return m_a0
    End Get
  End Property

  ''' <summary>
  ''' Ampiezza [rad], positiva in senso antiorario.
  ''' </summary>
  Public ReadOnly Property Ampiezza() As Double
    Get
      Return m_da
    End Get
  End Property

  ''' <summary>
  ''' n+1 punti equidistanti dell'arco, dal primo all'ultimo estremo.
  ''' </summary>
  Public Function Punti(ByVal n As Integer) As List(Of G2dPunto)
    Dim l As New List(Of G2dPunto)
    If Not m_ok Then
      l.Add(m_p0)
      l.Add(m_p1)
      Return l
    End If
    For i As Integer = 0 To n
      Dim a As Double = m_a0 + m_da * i / n
      l.Add(New G2dPunto(m_c.x + m_r * Math.Cos(a), m_c.y + m_r * Math.Sin(a)))
    Next
    Return l
  End Function

End Class

Namespace MideVan
Public Module Fis

#Region " Constants "

  ''' <summary>
  ''' These are SI values: standard gravity in m/s², the gravitational constant in m³/(kg·s²) and
  ''' the speed of light in m/s.
  ''' </summary>
  Private Const m_gn As Double = 9.80665
  Private Const m_G As Double = 0.0000000000667428
  Private Const m_c As Double = 299792458

  '''<summary>Accelerazione di gravità</summary>
  Public ReadOnly Property gn() As Double
    Get
      Return m_gn
    End Get
  End Property
  '''<summary>Costante gravitazionale</summary>
  Public ReadOnly Property G() As Double
    Get
      Return m_G
    End Get
  End Property
  '''<summary>Velocita della luce</summary>
  Public ReadOnly Property c() As Double
    Get
      Return m_c
    End Get
  End Property

#End Region

#Region " Moto uniformemente accelerato "

  ''' <summary>
  ''' Calcola posizione e velocità di un oggetto in moto uniformemente accelerato partendo dai dati iniziali
  ''' </summary>
  ''' <param name="s0">Posizione iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="t">Tempo</param>
  ''' <param name="s">Posizione dell'oggetto al tempo t</param>
  ''' <param name="v">Velocità dell'oggetto al tempo t</param>
  Public Sub MotoUniAccelerato(s0 As Double, v0 As Double, a As Double, t As Double, ByRef s As Double, ByRef v As Double)
    s = s0 + v0 * t + 0.5 * a * t * t
    v = v0 + a * t
  End Sub

  ''' <summary>
  ''' Calcola il tempo relativo alle posizionei in cui il corpo è dichiarato da movimento uniformemente accelerato transita nella posizione s.
  ''' </summary>
  ''' <param name="s0">Posizione iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="s">Posizione finale</param>
  ''' <param name="t0">Tempo minore</param>
  ''' <param name="t1">Tempo maggiore</param>
  ''' <returns>Numero di soluzioni trovate. Se è nullo non esiste soluzione reale.</returns>
  Public Function MotoUniAcceleratoPosizione(s0 As Double, v0 As Double, a As Double, s As Double, ByRef t0 As Double, ByRef t1 As Double) As Integer
    ' With zero acceleration the motion is uniform and the equation linear. This comes first
    ' because the roots below divide by a. A body at rest then gives no solution.
    If a = 0 Then
      If v0 = 0 Then
        t0 = 0
        t1 = 0
        Return 0
      End If
      t0 = (s - s0) / v0
      t1 = t0
      Return 1
    End If
    ' This is the discriminant of a·t²/2 + v0·t + (s0 - s) = 0. Example: s0 = 0, v0 = 0, a = 2, s
    ' = 4 give delta = 16, t0 = -2 and t1 = 2.
    Dim delta As Double = v0 * v0 - 2 * a * (s0 - s)
    If delta < 0 Then
      t0 = 0
      t1 = 0
      Return 0
    End If
    If delta = 0 Then
      t0 = -v0 / a
      t1 = t0
      Return 1
    End If
    ' The root takes the sign of a, so that t0 stays the earlier time when a is negative.
    delta = Math.Sqrt(delta) * Math.Sign(a)
    t0 = (-v0 - delta) / a
    t1 = (-v0 + delta) / a
    Return 2
  End Function
  '''<summary>Restituisce il tempo in cui il corpo transita nella posizione s. Se non esiste o esistono piu soluzioni reali, la funzione ritorna PositiveInfinity</summary>
  Public Function MotoUniAcceleratoPosizione(s0 As Double, v0 As Double, a As Double, s As Double) As Double
    Dim t0 As Double
    Dim t1 As Double
    ' This local c hides the module property c inside this function.
    Dim c As Integer = MotoUniAcceleratoPosizione(s0, v0, a, s, t0, t1)
    If c = 0 Then
      Return Double.PositiveInfinity
    ElseIf c = 1 Then
      Return t0
    Else
      ' This picks one root. When both are negative it takes the one nearer zero, when only one is
      ' negative it takes the other, otherwise it takes the earlier. Callers test the result with
      ' IsInfinity and t < 0 to see whether the position is reached ahead in time.
      If t0 < 0 AndAlso t1 < 0 Then Return Math.Max(t0, t1)

      If t0 < 0 Then Return t1
      If t1 < 0 Then Return t0

      Return Math.Min(t0, t1)
    End If
  End Function

  '''<summary>Restituisce il tempo in cui il corpo raggiunge la velocità v</summary>
  Public Function MotoUniAcceleratoVelocita(v0 As Double, a As Double, v As Double) As Double
    ' With a = 0 the division gives an infinite value, or NaN when v equals v0.
    Return (v - v0) / a
  End Function

#End Region

#Region " Moto uniformemente accelerato 2D "

  ''' <summary>
  ''' Calcola posizione e velocità di un oggetto in moto uniformemente accelerato nel piano partendo dai dati iniziali.
  ''' </summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="t">Tempo</param>
  ''' <returns>Ritorna posizione e velocità dell'oggetto al tempo t.</returns>
  Public Function MotoUniAccelerato(p0 As G2dPunto, v0 As G2dVettore, a As G2dVettore, t As Double) As G2dPunto
    ' Only the position is returned; the velocity at t is not computed here.
    Dim p As New G2dPunto(p0.x + v0.u * t + 0.5 * a.u * t * t, p0.y + v0.v * t + 0.5 * a.v * t * t)
    Return p
  End Function

#End Region

#Region " Moto uniformemente accelerato 3D "

  Public Function MotoUniAccelerato(p0 As G3dPunto, v0 As G3dVettore, a As G3dVettore, t As Double) As G3dPunto
    Dim p As New G3dPunto(p0.x + v0.u * t + 0.5 * a.u * t * t, p0.y + v0.v * t + 0.5 * a.v * t * t, p0.z + v0.w * t + 0.5 * a.w * t * t)
    Return p
  End Function

#End Region

#Region " Moto uniformemente accelerato su retta "

  ''' <summary>
  ''' Calcola gli istanti di tempo in cui il movimento uniformemente accelerato del punto passa su una retta.
  ''' </summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="pr">Un punto della retta</param>
  ''' <param name="vr">Vettore direttore della retta</param>
  ''' <param name="t0">Tempo minore</param>
  ''' <param name="t1">Tempo maggiore</param>
  ''' <returns>Numero di soluzioni trovate</returns>
  Public Function MotoUniAcceleratoIntersecaRetta(p0 As G2dPunto, v0 As G2dVettore, a As G2dVettore, pr As G2dPunto, vr As G2dVettore, ByRef t0 As Double, ByRef t1 As Double) As Integer
    ' The default precision for the coefficient tests is 1e-8.
    Return MotoUniAcceleratoIntersecaRetta(p0, v0, a, pr, vr, t0, t1, 0.00000001)
  End Function
  ''' <summary>
  ''' Calcola gli istanti di tempo in cui il movimento uniformemente accelerato del punto passa su una retta.
  ''' </summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="pr">Un punto della retta</param>
  ''' <param name="vr">Vettore direttore della retta</param>
  ''' <param name="t0">Tempo minore</param>
  ''' <param name="t1">Tempo maggiore</param>
  ''' <param name="prec">Precisione angolare</param>
  ''' <returns>Numero di soluzioni trovate</returns>
  Public Function MotoUniAcceleratoIntersecaRetta(p0 As G2dPunto, v0 As G2dVettore, a As G2dVettore, pr As G2dPunto, vr As G2dVettore, ByRef t0 As Double, ByRef t1 As Double, ByVal prec As Double) As Integer
    t0 = 0
    t1 = 0
    ' The crossing condition is (p(t) - pr) × vr = 0, with p(t) = p0 + v0·t + a·t²/2. The whole
    ' equation is doubled, so A2 = a×vr, B2 = 2·v0×vr and C2 = 2·(p0 - pr)×vr.
    Dim A2 As Double = a.u * vr.v - a.v * vr.u
    Dim B2 As Double = -2 * v0.v * vr.u + 2 * v0.u * vr.v
    Dim C2 As Double = -2 * vr.u * p0.y + 2 * p0.x * vr.v - 2 * pr.x * vr.v + 2 * vr.u * pr.y
    ' With A2 near zero the equation is linear. If B2 is also near zero, 0 is returned both when
    ' the path never meets the line and when it stays on it.
    If Math.Abs(A2) <= prec Then
      If Math.Abs(B2) <= prec Then Return 0
      t0 = -C2 / B2
      t1 = t0
      Return 1
    End If
    Dim delta As Double = B2 * B2 - 4 * A2 * C2
    If delta < 0 Then Return 0
    ' A discriminant within prec of zero counts as a single tangent crossing.
    If Math.Abs(delta) <= prec Then
      t0 = -B2 / (2 * A2)
      t1 = t0
      Return 1
    End If
    delta = Math.Sqrt(delta)
    t0 = (-B2 - delta) / (2 * A2)
    t1 = (-B2 + delta) / (2 * A2)
    Return 2
  End Function

#End Region

#Region " Moto uniformemente accelerato su piano "

  ''' <summary>
  ''' Calcola gli istanti di tempo in cui il movimento uniformemente accelerato del punto passa su un piano.
  ''' </summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="pp">Un punto del piano</param>
  ''' <param name="np">Vettore ortogonale al piano</param>
  ''' <param name="t0">Tempo minore</param>
  ''' <param name="t1">Tempo maggiore</param>
  ''' <returns>Numero di soluzioni trovate</returns>
  Public Function MotoUniAcceleratoIntersecaPiano(p0 As G3dPunto, v0 As G3dVettore, a As G3dVettore, pp As G3dPunto, np As G3dVettore, ByRef t0 As Double, ByRef t1 As Double) As Integer
    ' The default precision for the coefficient tests is 1e-8.
    Return MotoUniAcceleratoIntersecaPiano(p0, v0, a, pp, np, t0, t1, 0.00000001)
  End Function
  ''' <summary>
  ''' Calcola gli istanti di tempo in cui il movimento uniformemente accelerato del punto passa su un piano.
  ''' </summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="pp">Un punto del piano</param>
  ''' <param name="np">Vettore ortogonale al piano</param>
  ''' <param name="t0">Tempo minore</param>
  ''' <param name="t1">Tempo maggiore</param>
  ''' <param name="prec">Precisione angolare</param>
  ''' <returns>Numero di soluzioni trovate</returns>
  Public Function MotoUniAcceleratoIntersecaPiano(p0 As G3dPunto, v0 As G3dVettore, a As G3dVettore, pp As G3dPunto, np As G3dVettore, ByRef t0 As Double, ByRef t1 As Double, ByVal prec As Double) As Integer
    t0 = 0
    t1 = 0
    ' Putting p(t) into (p - pp)·np = 0 gives A2·t² + B2·t + C2 = 0. Scaling np does not move the
    ' roots. However, prec is compared with these raw coefficients, so its effect depends on the
    ' lengths of np, a and v0.
    Dim A2 As Double = 0.5 * (a.u * np.u + a.v * np.v + a.w * np.w)
    Dim B2 As Double = v0.u * np.u + v0.v * np.v + v0.w * np.w
    Dim C2 As Double = (p0.x - pp.x) * np.u + (p0.y - pp.y) * np.v + (p0.z - pp.z) * np.w
    If Math.Abs(A2) <= prec Then
      If Math.Abs(B2) <= prec Then Return 0
      t0 = -C2 / B2
      t1 = t0
      Return 1
    End If
    Dim delta As Double = B2 * B2 - 4 * A2 * C2
    If delta < 0 Then Return 0
    If Math.Abs(delta) <= prec Then
      t0 = -B2 / (2 * A2)
      t1 = t0
      Return 1
    End If
    delta = Math.Sqrt(delta)
    t0 = (-B2 - delta) / (2 * A2)
    t1 = (-B2 + delta) / (2 * A2)
    Return 2
  End Function

#End Region

#Region " Moto di scorrimento 2D "

  ''' <summary>
  ''' Calcola le componenti parallela, perpendicolare e attritiva della retta che definisce un piano inclinato
  ''' </summary>
  Public Function MotoScorrimento(v0 As G2dVettore, a As G2dVettore, p0s As G2dPunto, p1s As G2dPunto, fi As Double, ByRef mvt As Double, ByRef mat As Double, ByRef maf As Double, prec As Double) As Boolean
    mvt = 0
    mat = 0
    maf = 0
    ' conversione da deg a rad
    fi *= Math.PI / 180
    ' segmento del piano inclinato
    Dim vs As New G2dVettore(p0s, p1s)
    ' A degenerate segment returns False with all three outputs already zeroed.
    If vs.Modulo2 <= prec Then Return False
    vs.Versore()
    ' retta ortogonale
    Dim vo As G2dVettore = vs.Ruotato90a
    ' componenti del moto e dell'accelerazione perpendicolare all'asse principale dell'oggetto
    mvt = v0 * vs
    mat = a * vs
    ' componente perpendicolare del movimento
    Dim ma As Double = a * vo
    maf = 0
    ' verifico se c'è movimento
    If mvt < -prec Then
      ' The friction size is |a·vo|·tan(fi), with fi in radians. Its sign opposes mvt, or opposes
      ' mat when the speed is within prec of zero. Example: fi = 30 and a normal component of
      ' 9.80665 give about 5.66.
      maf = Math.Abs(ma) * Math.Tan(fi)
    ElseIf mvt > prec Then
      maf = -Math.Abs(ma) * Math.Tan(fi)
    Else
      mvt = 0
      If mat < -prec Then
        maf = Math.Abs(ma) * Math.Tan(fi)
      ElseIf mat > prec Then
        maf = -Math.Abs(ma) * Math.Tan(fi)
      Else
        mat = 0
        maf = 0
      End If
    End If
    Return True
  End Function

  ''' <summary>
  ''' Calcola le componenti parallela, perpendicolare e attritiva della retta che definisce un piano inclinato
  ''' </summary>
  Public Function MotoScorrimento(v0 As G3dVettore, a As G3dVettore, vnp As G3dVettore, fi As Double, ByRef mvt As G3dVettore, ByRef mat As G3dVettore, ByRef maf As G3dVettore, prec As Double) As Boolean
    mvt = G3dVettore.Zero
    mat = G3dVettore.Zero
    maf = G3dVettore.Zero
    ' conversione da deg a rad
    fi *= Math.PI / 180
    ' A zero-length vnp returns False with all three outputs already zero.
    If vnp.Modulo2 <= prec Then Return False
    Dim vq As G3dVettore = v0 * vnp * vnp
    mvt = v0 - vq
    Dim aq As G3dVettore = a * vnp * vnp
    mat = a - aq
    maf = G3dVettore.Zero
    If mvt.Modulo2 >= prec Then
      maf = mvt
      maf.Modulo = -aq.Modulo * Math.Tan(fi)
    Else
      mvt = G3dVettore.Zero
      If mat.Modulo2 >= prec Then
        maf = mat
        maf.Modulo = -aq.Modulo * Math.Tan(fi)
      Else
        mat = G3dVettore.Zero
        maf = G3dVettore.Zero
      End If
    End If
    Return True
  End Function

  ''' <summary>
  ''' Calcola posizione e velocità di un oggetto in moto uniformemente accelerato partendo dai dati iniziali. Il piano su cui transita l'oggetto è definito
  ''' sui dati del piano e della rampa
  ''' </summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="p0s">Punto iniziale del segmento del piano inclinato</param>
  ''' <param name="p1s">Punto finale del segmento del piano inclinato</param>
  ''' <param name="fi">Angolo piano inclinato</param>
  ''' <param name="t">Tempo</param>
  ''' <param name="pt">Posizione dell'oggetto al tempo t</param>
  ''' <param name="vt">Velocita dell'oggetto al tempo t</param>
  Public Sub MotoScorrimento(p0 As G2dPunto, v0 As G2dVettore, a As G2dVettore, p0s As G2dPunto, p1s As G2dPunto, fi As Double, t As Double, ByRef pt As G2dPunto, ByRef vt As G2dVettore, ByVal prec As Double)
    Dim maf As Double = 0
    Dim mat As Double = 0
    Dim mvt As Double = 0
    MotoScorrimento(v0, a, p0s, p1s, fi, mvt, mat, maf, prec)
    ' moto uniformemente accelerato
    Dim s0 As Double
    Dim so As New G2dVettore(p0s, p1s)
    so.Versore()
    ' s0 is the offset of p0 along the segment, measured from p0s. Any offset across the segment
    ' is dropped, so pt always lies on the segment's line. Example: p0s = (0,0), p1s = (4,0) and
    ' p0 = (1,2) give s0 = 1.
    s0 = (p0 - p0s) * so
    Dim s, v As Double
    s = 0
    v = 0
    Dim at As Double = mat + maf
    If mvt = 0 AndAlso Math.Abs(maf) >= Math.Abs(mat) Then at = 0
    ' Past the instant the speed reaches zero, the body restarts from rest and moves only if the
    ' push exceeds friction.
    If mvt * at < 0 AndAlso t > -mvt / at Then
      Dim ts As Double = -mvt / at
      MotoUniAccelerato(s0, mvt, at, ts, s, v)
      at = 0
      If Math.Abs(mat) > Math.Abs(maf) Then at = mat - Math.Sign(mat) * Math.Abs(maf)
      MotoUniAccelerato(s, 0, at, t - ts, s, v)
    Else
      MotoUniAccelerato(s0, mvt, at, t, s, v)
    End If
    pt = p0s + so * s
    vt = so * v
  End Sub
  ''' <summary>
  ''' Calcola posizione e velocità di un oggetto in moto uniformemente accelerato partendo dai dati iniziali. Il piano su cui transita l'oggetto è definito
  ''' sui dati del piano e della rampa
  ''' </summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="vnp">Normale al piano inclinato</param>
  ''' <param name="fi">Angolo piano inclinato</param>
  ''' <param name="t">Tempo</param>
  ''' <param name="pt">Posizione dell'oggetto al tempo t</param>
  ''' <param name="vt">Velocita dell'oggetto al tempo t</param>
  Public Sub MotoScorrimento(p0 As G3dPunto, v0 As G3dVettore, a As G3dVettore, vnp As G3dVettore, fi As Double, t As Double, ByRef pt As G3dPunto, ByRef vt As G3dVettore, ByVal prec As Double)
    Dim mvt As G3dVettore = G3dVettore.Zero
    Dim mat As G3dVettore = G3dVettore.Zero
    Dim maf As G3dVettore = G3dVettore.Zero
    MotoScorrimento(v0, a, vnp, fi, mvt, mat, maf, prec)
    ' moto uniformemente accelerato
    Dim aq As G3dVettore = mat + maf
    If mvt.Modulo2 < prec AndAlso maf.Modulo2 >= mat.Modulo2 Then aq = G3dVettore.Zero
    Dim so As G3dVettore = G3dVettore.Zero
    ' A moving body follows its velocity direction; from rest it follows the tangential push.
    If mvt.Modulo2 >= prec Then
      so = mvt
    Else
      so = mat
    End If
    so.Versore()
    ' Here s0 is the starting speed along so, and the 1D motion starts at 0 from p0.
    Dim s0 As Double = mvt * so
    Dim sa As Double = aq * so
    Dim s, v As Double
    s = 0
    v = 0
    If s0 * sa < 0 AndAlso t > -s0 / sa Then
      ' Past the instant the speed reaches zero, the body restarts from rest where it stopped.
      Dim ts As Double = -s0 / sa
      MotoUniAccelerato(0, s0, sa, ts, s, v)
      MotoScorrimento(p0 + so * s, G3dVettore.Zero, a, vnp, fi, t - ts, pt, vt, prec)
      Return
    End If
    MotoUniAccelerato(0, s0, sa, t, s, v)
    pt = p0 + so * s
    vt = so * v
  End Sub

  ''' <summary>
  ''' dir is -1 when the body stays at rest, 0 when it moves towards negative values along vseg, and
  ''' 1 when it moves towards positive values. vseg must have unit length for mvt and mat to be true
  ''' components.
  ''' </summary>
  Private Sub MotoScorrimentoDati(v0 As G2dVettore, a As G2dVettore, vseg As G2dVettore, fi As Double, ByRef dir As Integer, ByRef mvt As Double, ByRef mat As Double, ByRef maf As Double, prec As Double)
    ' conversione da deg a rad
    fi *= Math.PI / 180
    ' retta ortogonale
    Dim vo As G2dVettore = vseg.Ruotato90a
    ' componenti del moto e dell'accelerazione perpendicolare all'asse principale dell'oggetto
    mvt = v0 * vseg
    mat = a * vseg
    ' componente perpendicolare del movimento
    Dim ma As Double = a * vo
    maf = 0
    dir = -1
    ' verifico se c'è movimento
    If mvt < -prec Then
      maf = Math.Abs(ma) * Math.Tan(fi)
      dir = 0
    ElseIf mvt > prec Then
      maf = -Math.Abs(ma) * Math.Tan(fi)
      dir = 1
    Else
      If mat < -prec Then
        maf = Math.Abs(ma) * Math.Tan(fi)
        dir = 0
        ' From rest, the body starts only if the driving component strictly exceeds the friction.
        ' Example: mat = -3 and maf = 4 leave dir at -1.
        If Math.Abs(maf) >= Math.Abs(mat) Then dir = -1
      ElseIf mat > prec Then
        maf = -Math.Abs(ma) * Math.Tan(fi)
        dir = 1
        If Math.Abs(maf) >= Math.Abs(mat) Then dir = -1
      Else
        mat = 0
        maf = 0
        dir = -1
      End If
      ' mvt is forced to zero in every at-rest branch, so speeds within prec are discarded.
      mvt = 0
    End If
  End Sub

  ''' <summary>
  ''' Returns 0 when the body stays at rest, either with no tangential drive or with friction at
  ''' least as large as the drive. Returns 1 when it starts from rest along mat, and 2 when it is
  ''' already moving along mvt. The products v0 * vnp * vnp and a * vnp * vnp remove the parts along
  ''' vnp, and they assume vnp has unit length.
  ''' </summary>
  Private Function MotoScorrimentoDati(v0 As G3dVettore, a As G3dVettore, vnp As G3dVettore, fi As Double, ByRef mvt As G3dVettore, ByRef mat As G3dVettore, ByRef maf As G3dVettore, prec As Double) As Integer
    ' conversione da deg a rad
    fi *= Math.PI / 180
    Dim vq As G3dVettore = v0 * vnp * vnp
    mvt = v0 - vq
    Dim aq As G3dVettore = a * vnp * vnp
    mat = a - aq
    maf = G3dVettore.Zero
    Dim dir As Integer = 0
    If mvt.Modulo2 >= prec Then
      maf = mvt
      maf.Modulo = -aq.Modulo * Math.Tan(fi)
      dir = 2
    Else
      If mat.Modulo2 >= prec Then
        maf = mat
        maf.Modulo = -aq.Modulo * Math.Tan(fi)
        dir = 1
        ' This is the same static check as in 2D, done on squared lengths. Equal friction and
        ' drive keep the body at rest.
        If maf.Modulo2 >= mat.Modulo2 Then dir = 0
      Else
        mat = G3dVettore.Zero
        maf = G3dVettore.Zero
        dir = 0
      End If
      mvt = G3dVettore.Zero
    End If
    Return dir
  End Function

  ''' <summary>
  ''' Calcola posizione e velocità di un oggetto su piano inclinato.</summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="p0s">Punto iniziale del segmento del piano inclinato</param>
  ''' <param name="p1s">Punto finale del segmento del piano inclinato</param>
  ''' <param name="fi">Angolo piano inclinato</param>
  ''' <param name="pu">Punto finale trovato</param>
  ''' <param name="vu">Velocità al punto finale</param>
  ''' <param name="tu">Tempo di percorrenza del piano</param>
  ''' <returns>0=Nessuna soluzione, 1=Fermo sul piano, 2=Fermo fuori dal piano, 3=In movimento sul piano</returns>
  Public Function MotoScorrimento(p0 As G2dPunto, v0 As G2dVettore, a As G2dVettore, p0s As G2dPunto, p1s As G2dPunto, fi As Double, ByRef pu As G2dPunto, ByRef vu As G2dVettore, ByRef tu As Double, ByVal prec As Double) As Integer
    ' Outputs start as p0, v0 and 0, and are left that way on return 0.
    pu = p0
    vu = v0
    tu = 0
    Dim mvt, mat, maf As Double
    ' segmento del piano inclinato
    Dim vs As New G2dVettore(p0s, p1s)
    If vs.Modulo2 <= prec Then Return 0
    vs.Versore()
    Dim dir As Integer = -1
    MotoScorrimentoDati(v0, a, vs, fi, dir, mvt, mat, maf, prec)
    If dir < 0 Then
      vu = G2dVettore.Zero
      Return 1
    End If
    If dir > 0 Then
      ' The straight distance from p0 to p1s is taken as the travel along vs. This matches the
      ' path only when p0 lies on the segment.
      Dim ds As Double = G2d.DistanzaPuntoPunto(p0, p1s)
      Dim t1 As Double = MotoUniAcceleratoPosizione(0, mvt, mat + maf, ds)
      ' An infinite or negative time means the end is not reached ahead. The body is then stopped
      ' where its speed falls to zero, and 0 is returned if that time is not ahead either.
      If Double.IsInfinity(t1) OrElse t1 < 0 Then
        t1 = MotoUniAcceleratoVelocita(mvt, mat + maf, 0)
        If Double.IsInfinity(t1) OrElse t1 < 0 Then Return 0
        Dim s, v As Double
        MotoUniAccelerato(0, mvt, mat + maf, t1, s, v)
        pu = p0 + s * vs
        vu = G2dVettore.Zero
        tu = t1
        Return 2
      End If
      Dim s1, v1 As Double
      MotoUniAccelerato(0, mvt, mat + maf, t1, s1, v1)
      pu = p1s
      vu = v1 * vs
      tu = t1
      Return 3
    End If
    ' Moving towards p0s means travel along -vs, so the distance is negative.
    Dim ds0 As Double = -G2d.DistanzaPuntoPunto(p0, p0s)
    Dim t2 As Double = MotoUniAcceleratoPosizione(0, mvt, mat + maf, ds0)
    If Double.IsInfinity(t2) OrElse t2 < 0 Then
      t2 = MotoUniAcceleratoVelocita(mvt, mat + maf, 0)
      If Double.IsInfinity(t2) OrElse t2 < 0 Then Return 0
      Dim s, v As Double
      MotoUniAccelerato(0, mvt, mat + maf, t2, s, v)
      pu = p0 + s * vs
      vu = G2dVettore.Zero
      tu = t2
      Return 2
    End If
    Dim s2, v2 As Double
    MotoUniAccelerato(0, mvt, mat + maf, t2, s2, v2)
    pu = p0s
    vu = v2 * vs
    tu = t2
    Return 3
  End Function
  ''' <summary>
  ''' Calcola posizione e velocità di un oggetto su piano inclinato.</summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="p0t">Vertice 1 del triangolo</param>
  ''' <param name="p1t">Vertice 2 del triangolo</param>
  ''' <param name="p2t">Vertice 3 del triangolo</param>
  ''' <param name="pu">Punto finale trovato</param>
  ''' <param name="vu">Velocità al punto finale</param>
  ''' <param name="tu">Tempo di percorrenza del piano</param>
  ''' <returns>0=Nessuna soluzione, 1=Fermo sul piano, 2=Fermo fuori dal piano, 3=In movimento sul piano</returns>
  Public Function MotoScorrimento(p0 As G3dPunto, v0 As G3dVettore, a As G3dVettore, p0t As G3dPunto, p1t As G3dPunto, p2t As G3dPunto, fi As Double, ByRef pu As G3dPunto, ByRef vu As G3dVettore, ByRef tu As Double, ByVal prec As Double) As Integer
    pu = p0
    vu = v0
    tu = 0
    Dim v As New G3dVettore(p0t, p1t)
    Dim w As New G3dVettore(p0t, p2t)
    Dim np As G3dVettore = v.ProdVett(w)
    np.Versore()
    If np.Modulo2 <= prec Then Return 0
    Dim vq, va, vm As G3dVettore
    ' The ByRef order is mvt, mat, maf. So vm receives the tangential velocity, va the tangential
    ' acceleration and vq the friction.
    Dim dir As Integer = MotoScorrimentoDati(v0, a, np, fi, vm, va, vq, prec)
    If dir = 0 Then
      vu = G3dVettore.Zero
      Return 1
    End If
    ' From rest the path follows tangential acceleration plus friction; a moving body (dir 2)
    ' follows its velocity.
    Dim vs As G3dVettore = va + vq
    If dir = 2 Then vs = vm
    vs.Versore()
    Dim pf As G3dPunto
    Dim d As Integer = G3d.PosizioneRaggioTriangolo(p0, vs, p0t, p1t, p2t, np, pf, prec)
    If d < 0 Then Return 0
    Dim ds0 As Double = G3d.DistanzaPuntoPunto(p0, pf)
    Dim s0 As Double = vm * vs
    Dim sa As Double = (va + vq) * vs
    ' moto uniformemente accelerato
    Dim t As Double = MotoUniAcceleratoPosizione(0, s0, sa, ds0)
    If Double.IsInfinity(t) OrElse t < 0 Then
      t = MotoUniAcceleratoVelocita(s0, sa, 0)
      If Double.IsInfinity(t) OrElse t < 0 Then Return 0
      Dim s, v1 As Double
      MotoUniAccelerato(0, s0, sa, t, s, v1)
      pu = p0 + s * vs
      vu = G3dVettore.Zero
      tu = t
      Return 2
    End If
    Dim s1, v2 As Double
    MotoUniAccelerato(0, s0, sa, t, s1, v2)
    pu = pf
    vu = v2 * vs
    tu = t
    ' Codes above 3 carry the value d returned by PosizioneRaggioTriangolo, beyond the 0 to 3
    ' listed in the summary.
    Return 3 + d
  End Function

#End Region

#Region " Moto di scorrimento su retta 2D "

  '''<summary>Ricerca gli istanti in cui il punto in movimento transita sulla retta</summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="p0s">Punto iniziale del segmento del piano inclinato</param>
  ''' <param name="p1s">Punto finale del segmento del piano inclinato</param>
  ''' <param name="pr">Un punto della retta</param>
  ''' <param name="vr">Direzione della retta</param>
  ''' <param name="fi">Angolo piano inclinato</param>
  ''' <param name="t0">Tempo minore</param>
  ''' <param name="t1">Tempo maggiore</param>
  ''' <returns>Numero di soluzioni trovate</returns>
  ''' <remarks>Costruisce prima la retta parziale sul piano poi applica il moto accel. alla formula per la retta.
  ''' Se ci sono 2 soluzioni, la prima è quella fuori dal piano.</remarks>
  Public Function MotoScorrimentoIntersecaRetta(p0 As G2dPunto, v0 As G2dVettore, a As G2dVettore, p0s As G2dPunto, p1s As G2dPunto, pr As G2dPunto, vr As G2dVettore, fi As Double, ByRef t0 As Double, ByRef t1 As Double) As Integer
    ' The default precision is 1e-8.
    Return MotoScorrimentoIntersecaRetta(p0, v0, a, p0s, p1s, pr, vr, fi, t0, t1, 0.00000001)
  End Function
  '''<summary>Ricerca gli istanti in cui il punto in movimento transita sulla retta</summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="p0s">Punto iniziale del segmento del piano inclinato</param>
  ''' <param name="p1s">Punto finale del segmento del piano inclinato</param>
  ''' <param name="pr">Un punto della retta</param>
  ''' <param name="vr">Direzione della retta</param>
  ''' <param name="fi">Angolo piano inclinato</param>
  ''' <param name="t0">Tempo minore</param>
  ''' <param name="t1">Tempo maggiore</param>
  ''' <param name="prec">Precisione angolare</param>
  ''' <returns>Numero di soluzioni trovate</returns>
  ''' <remarks>Costruisce prima la retta parziale sul piano poi applica il moto accel. alla formula per la retta.
  ''' Se ci sono 2 soluzioni, la prima è quella fuori dal piano.</remarks>
  Public Function MotoScorrimentoIntersecaRetta(p0 As G2dPunto, v0 As G2dVettore, a As G2dVettore, p0s As G2dPunto, p1s As G2dPunto, pr As G2dPunto, vr As G2dVettore, fi As Double, ByRef t0 As Double, ByRef t1 As Double, ByVal prec As Double) As Integer
    t0 = 0
    t1 = 0
    Dim mvt, mat, maf As Double
    ' segmento del piano inclinato
    Dim vs As New G2dVettore(p0s, p1s)
    If vs.Modulo2 <= prec Then Return 0
    vs.Versore()
    Dim dir As Integer = -1
    MotoScorrimentoDati(v0, a, vs, fi, dir, mvt, mat, maf, prec)
    If dir < 0 Then Return 0
    Dim po As G2dPunto = p0
    Dim nf As Integer = G2d.IntersecaRette(p0s, vs, pr, vr, po, prec)
    If nf = 0 Then Return 0
    If nf = 2 Then
      ' When IntersecaRette returns 2, pr itself is taken as the target point.
      po = pr
      nf = 1
    End If
    ' The travel distance is signed along vs, as mvt is: positive towards p1s, negative towards p0s.
    If dir > 0 Then
      Dim ds As Double = (New G2dVettore(p0, po)) * vs
      Return MotoUniAcceleratoPosizione(0, mvt, mat + maf, ds, t0, t1)
    Else
      Dim ds0 As Double = (New G2dVettore(p0, po)) * vs
      Return MotoUniAcceleratoPosizione(0, mvt, mat + maf, ds0, t0, t1)
    End If
  End Function

#End Region

#Region " Moto di scorrimento su piano 3D "

  '''<summary>Ricerca gli istanti in cui il punto in movimento transita sul piano</summary>
  ''' <param name="p0">Punto iniziale</param>
  ''' <param name="v0">Velocità iniziale</param>
  ''' <param name="a">Accelerazione</param>
  ''' <param name="p0t">Vertice 1 del triangolo</param>
  ''' <param name="p1t">Vertice 2 del triangolo</param>
  ''' <param name="p2t">Vertice 3 del triangolo</param>
  ''' <param name="pp">Un punto del piano</param>
  ''' <param name="np">Vettore ortogonale al piano</param>
  ''' <param name="fi">Angolo piano inclinato</param>
  ''' <param name="t0">Tempo minore</param>
  ''' <param name="t1">Tempo maggiore</param>
  ''' <returns>Numero di soluzioni trovate.
  ''' Costruisce prima la retta parziale sul piano poi applica il moto accel. alla formula per la retta.
  ''' Se ci sono 2 soluzioni, la prima è quella fuori dal piano.</returns>
  Public Function MotoScorrimentoIntersecaPiano(p0 As G3dPunto, v0 As G3dVettore, a As G3dVettore, p0t As G3dPunto, p1t As G3dPunto, p2t As G3dPunto, pp As G3dPunto, np As G3dVettore, fi As Double, ByRef t0 As Double, ByRef t1 As Double, ByVal prec As Double) As Integer
    t0 = 0
    t1 = 0
    ' segmento del piano inclinato
    Dim v As New G3dVettore(p0t, p1t)
    Dim w As New G3dVettore(p0t, p2t)
    Dim np2 As G3dVettore = v.ProdVett(w)
    np2.Versore()
    If np2.Modulo2 <= prec Then Return 0
    Dim vq, vm, va As G3dVettore
    Dim dir As Integer = MotoScorrimentoDati(v0, a, np2, fi, vm, va, vq, prec)
    If dir = 0 Then Return 0
    Dim vs As G3dVettore = va + vq
    If dir = 2 Then vs = vm
    vs.Versore()
    Dim po As G3dPunto = p0
    ' The crossing is sought with the target plane normal np; np2 only drives the sliding
    ' decomposition.
    Dim nf As Integer = G3d.IntersecaRettaPiano(p0, vs, pp, np, po, prec)
    If nf = 0 Then Return 0
    If nf = 2 Then
      po = p0
      nf = 1
    End If
    Dim s0 As Double = vm * vs
    Dim sa As Double = (va + vq) * vs
    ' This is the signed travel along vs. When IntersecaRettaPiano returns 2, po is p0 and ds0 =
    ' 0, so t = 0 is one of the roots.
    Dim ds0 As Double = (po - p0) * vs
    Return MotoUniAcceleratoPosizione(0, s0, sa, ds0, t0, t1)
  End Function

#End Region

End Module
End Namespace

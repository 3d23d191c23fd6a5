Imports System.ComponentModel

' Trappole: aggancio del puntatore a nodi, punti medi, intersezioni, perpendicolari e punti
' vicini degli elementi, ai nodi della griglia e alle direzioni orizzontale e verticale.
Partial Public Class CtrMiniCad

  Private ReadOnly m_tra As CadOpzTrappola = TrappolaPredefinita()
  Private m_tradin As Boolean
  Private m_tradist As Integer = 10

  Private Shared Function TrappolaPredefinita() As CadOpzTrappola
    Dim t As New CadOpzTrappola
    t.GriOrigine = G2dPunto.Zero
    t.GriPassoX = 1.0
    t.GriPassoY = 1.0
    Return t
  End Function

#Region "Proprietà"

  ''' <summary>
  ''' Stabilisce se le trappole sono attive.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property CadTrappolaAttiva() As Boolean
    Get
      Return m_tra.Attiva
    End Get
    Set(ByVal value As Boolean)
      m_tra.Attiva = value
    End Set
  End Property

  Public Sub CadTrappolaAttivaTipo(ByVal tipo As CadTipoTrappola, ByVal att As Boolean)
    m_tra.AttivaTipo(tipo, att)
  End Sub

  Public Function CadTrappolaTipoAttivo(ByVal tipo As CadTipoTrappola) As Boolean
    Return m_tra.TipoAttivo(tipo)
  End Function

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property CadTrappolaGrigliaOrigine() As G2dPunto
    Get
      Return m_tra.GriOrigine
    End Get
    Set(ByVal value As G2dPunto)
      m_tra.GriOrigine = value
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property CadTrappolaGrigliaPassoX() As Double
    Get
      Return m_tra.GriPassoX
    End Get
    Set(ByVal value As Double)
      m_tra.GriPassoX = value
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property CadTrappolaGrigliaPassoY() As Double
    Get
      Return m_tra.GriPassoY
    End Get
    Set(ByVal value As Double)
      m_tra.GriPassoY = value
    End Set
  End Property

  ''' <summary>
  ''' Modalità dinamica: le trappole ortogonali valgono anche rispetto ai punti degli elementi
  ''' agganciati, oltre che rispetto al punto chiave.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property CadTrappolaDinamica() As Boolean
    Get
      Return m_tradin
    End Get
    Set(ByVal value As Boolean)
      m_tradin = value
    End Set
  End Property

  ''' <summary>
  ''' Punto chiave (reale): riferimento delle trappole perpendicolare e ortogonale.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property CadTrappolaPuntoChiave() As G2dPunto
    Get
      Return m_tra.PuntoChiave
    End Get
    Set(ByVal value As G2dPunto)
      m_tra.PuntoChiave = value
    End Set
  End Property

  ''' <summary>
  ''' Distanza di cattura delle trappole [pixel].
  ''' </summary>
  <DefaultValue(10)> _
  Public Property CadTrappolaDistanza() As Integer
    Get
      Return m_tradist
    End Get
    Set(ByVal value As Integer)
      m_tradist = Math.Max(value, 0)
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Punto agganciato dalle trappole attive al punto reale p; p se nessuna lo aggancia. Vince
  ''' il primo gruppo che trova un punto: nodi, intersezioni e punti medi (il più vicino), poi
  ''' perpendicolari, punti vicini, griglia e infine le direzioni ortogonali.
  ''' </summary>
  Private Function Trappola(ByVal p As G2dPunto) As G2dPunto
    If Not m_tra.Attiva Then Return p
    Dim toll As Double = CadLunghezzaRealeDaForm(m_tradist)
    ' elementi base agganciabili vicini al puntatore
    Dim vicini As New List(Of CadElemento)
    For Each e As CadElemento In m_dis.Elementi
      If Not m_dis.LivelloIntrappolabile(e.Livello) Then Continue For
      Dim b As CadEleBase = TryCast(e, CadEleBase)
      If b IsNot Nothing Then
        If b.DistanzaReale(p) <= toll Then vicini.Add(e)
      ElseIf m_tra.TipoAttivo(CadTipoTrappola.EleNodi) Then
        vicini.Add(e)
      End If
    Next

    Dim cand As New List(Of G2dPunto)
    If m_tra.TipoAttivo(CadTipoTrappola.EleNodi) Then
      For Each e As CadElemento In vicini
        For i As Integer = 0 To e.PcNum - 1
          cand.Add(e.PcVal(i))
        Next
      Next
    End If
    If m_tra.TipoAttivo(CadTipoTrappola.EleIntersezione) Then
      For i As Integer = 0 To vicini.Count - 1
        For j As Integer = i + 1 To vicini.Count - 1
          Dim ip As New G2dInsPunti
          vicini(i).Interseca(vicini(j), ip)
          For k As Integer = 0 To ip.Numero - 1
            cand.Add(ip(k))
          Next
        Next
      Next
    End If
    If m_tra.TipoAttivo(CadTipoTrappola.ElePuntiMedi) Then
      For Each e As CadElemento In vicini
        If TypeOf e Is CadEleSegmento OrElse TypeOf e Is CadElePolilinea OrElse TypeOf e Is CadElePoligono Then
          For Each s As G2dSegmento In DirectCast(e, CadEleBase).Segmenti()
            cand.Add(G2d.PuntoMedio(s.p0, s.p1))
          Next
        End If
      Next
    End If
    Dim q As G2dPunto
    If Vicino(p, cand, toll, q) Then Return q

    If m_tra.TipoAttivo(CadTipoTrappola.ElePerpendicolare) Then
      cand.Clear()
      For Each e As CadElemento In vicini
        Dim b As CadEleBase = TryCast(e, CadEleBase)
        If b Is Nothing Then Continue For
        For Each s As G2dSegmento In b.Segmenti()
          Dim ppr As G2dPunto
          If G2d.ProiettaPuntoSuSegmento(s.p0, s.p1, m_tra.PuntoChiave, ppr) Then cand.Add(ppr)
        Next
      Next
      If Vicino(p, cand, toll, q) Then Return q
    End If

    If m_tra.TipoAttivo(CadTipoTrappola.EleVicino) Then
      cand.Clear()
      For Each e As CadElemento In vicini
        Dim ppr As G2dPunto
        If e.Proietta(p, ppr) Then cand.Add(ppr)
      Next
      If Vicino(p, cand, toll, q) Then Return q
    End If

    If m_tra.TipoAttivo(CadTipoTrappola.Griglia) AndAlso m_tra.GriPassoX > 0 AndAlso m_tra.GriPassoY > 0 Then
      Dim o As G2dPunto = m_tra.GriOrigine
      Dim g As New G2dPunto(o.x + Math.Round((p.x - o.x) / m_tra.GriPassoX) * m_tra.GriPassoX, _
                            o.y + Math.Round((p.y - o.y) / m_tra.GriPassoY) * m_tra.GriPassoY)
      If G2d.DistanzaPuntoPunto(p, g) <= toll Then Return g
    End If

    If m_tra.TipoAttivo(CadTipoTrappola.Ortogonale) Then
      ' orizzontale o verticale dal punto chiave (e, in modalità dinamica, dai nodi vicini)
      Dim rif As New List(Of G2dPunto)
      rif.Add(m_tra.PuntoChiave)
      If m_tradin Then
        For Each e As CadElemento In vicini
          For i As Integer = 0 To e.PcNum - 1
            rif.Add(e.PcVal(i))
          Next
        Next
      End If
      Dim best As G2dPunto = p
      Dim dmin As Double = Double.MaxValue
      For Each r As G2dPunto In rif
        If Math.Abs(p.y - r.y) < dmin Then
          dmin = Math.Abs(p.y - r.y)
          best = New G2dPunto(p.x, r.y)
        End If
        If Math.Abs(p.x - r.x) < dmin Then
          dmin = Math.Abs(p.x - r.x)
          best = New G2dPunto(r.x, p.y)
        End If
      Next
      Return best
    End If
    Return p
  End Function

  ''' <summary>
  ''' Punto di cand più vicino a p entro toll.
  ''' </summary>
  Private Shared Function Vicino(ByVal p As G2dPunto, ByVal cand As List(Of G2dPunto), ByVal toll As Double, ByRef q As G2dPunto) As Boolean
    Dim dmin As Double = Double.MaxValue
    For Each c As G2dPunto In cand
      Dim d As Double = G2d.DistanzaPuntoPunto(p, c)
      If d <= toll AndAlso d < dmin Then
        dmin = d
        q = c
      End If
    Next
    Return dmin < Double.MaxValue
  End Function

End Class

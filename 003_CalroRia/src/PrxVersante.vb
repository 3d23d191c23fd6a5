' Exposes the slope profile as a drawable, editable CAD element: its vertices come from the shared
' arrays cm_vrs_VertX and cm_vrs_VertZ, with Z used as the planar y. Editing a characteristic
' point changes the local polyline first, and only a definitive edit writes every vertex back to
' the shared arrays and recomputes each barrier's end height. Drawing shows one segment per
' consecutive vertex pair, coloured by terrain, plus optional vertex labels chosen by the
' constructor flags. Distance and info queries map the picked point into the element's own frame
' before measuring against the polyline.
Imports MideVan
Imports MideVan.G2d

Friend Class PrxVersante
  Inherits CadElemento

  ''' <summary>
  ''' Working copy of the slope vertices; the shared arrays are updated from it only by
  ''' ScriviVertici.
  ''' </summary>
  Private m_p As G2dPolilinea
  ''' <summary>
  ''' m_dt picks the label text (0 number with coordinates, 1 number only, other values empty) and
  ''' m_dv turns vertex labels on or off.
  ''' </summary>
  Private m_dt As Integer, m_dv As Boolean
  '------------------------------------------------------------------
  '
  '   Main per le matrici e gli array GEO
  '
  '------------------------------------------------------------------
  Friend Sub New(dt As Integer, dv As Boolean)
    m_dt = dt
    m_dv = dv
    ' The element is filled from the shared arrays at construction, so it reflects whatever those
    ' arrays hold at that moment.
    LeggiVertici()
  End Sub
  '
  Private Sub LeggiVertici()
    ' Rebuilds the polyline from scratch and discards any edit not yet written back.
    m_p = New G2dPolilinea(cm_vrs_VertNum)
    For i As Integer = 0 To cm_vrs_VertNum - 1
      ' The profile's Z elevation is stored as the polyline's y, so x/y here mean horizontal
      ' position and height.
      m_p.Vertice(i) = New G2dPunto(cm_vrs_VertX(i), cm_vrs_VertZ(i))
    Next
  End Sub
  '
  Private Sub ScriviVertici()
    ' Copies vertices 0 to NumVertici - 1 back into the shared arrays; entries beyond that count
    ' are left untouched.
    For i As Integer = 0 To m_p.NumVertici - 1
      cm_vrs_VertX(i) = m_p.Vertice(i).x
      cm_vrs_VertZ(i) = m_p.Vertice(i).y
    Next
    '
    ' -- Ricalcolo quota dell'estremo della barriera
    For i As Integer = 0 To cm_bar_num - 1
      ' The unclamped X is kept and passed along with the clamped one, so ZBarrieraDaX receives
      ' both values.
      Dim XBar0 As Double = cm_bar_X0(i)
      Dim XBar As Double = XBar0
      ' The barrier end X is clamped from above to the X of the last vertex, then from below to
      ' cm_vrs_VertX(0). Max runs last, so it wins when the two bounds cross. Example: last
      ' vertex X = 120 and X0 = 150 give XBar = 120.
      XBar = Math.Min(XBar, cm_vrs_VertX(m_p.NumVertici - 1))
      XBar = Math.Max(XBar, cm_vrs_VertX(0))
      ' Runs after the vertex copy, so the barrier height is computed against the updated profile.
      cm_bar_Z0(i) = ZBarrieraDaX(i, XBar, XBar0)
    Next
  End Sub
  '
  Private Function ControllaVertici() As Boolean
    ' Returns True for every input, so PcImposta accepts every edit.
    Return True
  End Function
  '------------------------------------------------------------------
  '
  '       Funzioni di servizio
  '
  '------------------------------------------------------------------
#Region "Funzioni di servizio"
  '
  Public Overrides Property Colore() As System.Drawing.Color
    Get
      ' The setter discards its value, so the element always draws its labels and reports black
      ' whatever a caller assigns.
      Return System.Drawing.Color.Black
    End Get
    Set(ByVal value As System.Drawing.Color)
    End Set
  End Property
  '
  Public Overrides Property Allineamento() As G2d.Allineamento
    Get
      ' As with Colore, assignments are ignored and alignment stays centred.
      Return G2d.Allineamento.Centrato
    End Get
    Set(ByVal value As G2d.Allineamento)
    End Set
  End Property
  '
  Public Overrides ReadOnly Property Nome() As String
    Get
      Return String.Format("Versante")
    End Get
  End Property
  '
  Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
    Get
      ' The result does not depend on fog; the element always reports bounds.
      Return True
    End Get
  End Property
  '
  Public Overrides Function StileUsa(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
    Return False
  End Function
  '
  Public Overrides Sub StileSostituisci(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
  End Sub
  '
  Public Overrides Sub StileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)

  End Sub
  '
#End Region
  '
  '------------------------------------------------------------------
  '
  '       Punti caratteristici
  '
  '------------------------------------------------------------------
#Region "Punti caratteristici"
  '
  Public Overrides ReadOnly Property PcNum() As Integer
    Get
      ' Every vertex is a characteristic point, so point i here is vertex i of the profile.
      Return m_p.NumVertici
    End Get
  End Property
  '
  Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
    Get
      Return m_p.Vertice(i)
    End Get
  End Property
  '
  '
  Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
    ' Coordinates are rounded to two decimals before storage, so a drag to x = 12.3456 stores
    ' 12.35.
    m_p.Vertice(i) = pc.Arrotondato(2)
    Dim bst As Boolean = ControllaVertici()
    ' A non-definitive call (for example while dragging) changes only m_p; the shared arrays and
    ' barrier heights are updated only when pdef is True.
    If pdef Then
      If bst Then
        ScriviVertici()
      Else
        ' When the check fails, the edit is dropped by reloading the last written vertices from
        ' the shared arrays.
        LeggiVertici()
      End If
    End If
    Return bst
  End Function
  '
#End Region
  '
  '------------------------------------------------------------------
  '
  '       Punti di manipolazione
  '
  '------------------------------------------------------------------
#Region "Punti di manipolazione"
  '
  Public Overrides ReadOnly Property PmNum() As Integer
    Get
      ' The element has no manipulation points, so PmVal is never meaningfully indexed.
      Return 0
    End Get
  End Property
  '
  Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As G2dPunto
    Get
      Return G2dPunto.Zero
    End Get
  End Property
  '
#End Region
  '
  '------------------------------------------------------------------
  '
  '   Punto caratteristico-Punto di riferimento Assoluto
  '
  '------------------------------------------------------------------
#Region "Punto di Riferimento"
  '
  Public Overrides ReadOnly Property PtRot() As G2dPunto
    Get
      ' Rotation and translation reference points are disabled, and the matching setters refuse
      ' every request by returning False.
      Return G2dPunto.Zero
    End Get
  End Property
  '
  Public Overrides ReadOnly Property PtRotAttivo() As Boolean
    Get
      Return False
    End Get
  End Property
  '
  Public Overrides Function PtRotImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
    Return False
  End Function
  '
  Public Overrides ReadOnly Property PtTra() As G2dPunto
    Get
      Return G2dPunto.Zero
    End Get
  End Property
  '
  Public Overrides ReadOnly Property PtTraAttivo() As Boolean
    Get
      Return False
    End Get
  End Property
  '
  Public Overrides Function PtTraImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
    Return False
  End Function
  '
#End Region
  '
  '------------------------------------------------------------------
  '
  '       Funzioni Geometriche
  '
  '------------------------------------------------------------------
#Region "Funzioni Geometriche"
  '
  ' --- Limiti dell'estensione geometrica del soggetto
  '
  Public Overrides Function Limiti() As G2dRett
    ' Geometric bounds are the polyline's own bounds, with no allowance for line width or labels.
    Return m_p.Limiti
  End Function
  '
  ' --- Limiti dell'estensione grafica (rettangolo che contiene il disegno del soggetto).
  '
  Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
    ' The graphic bounds only transform the geometric bounds into the drawing frame; text labels
    ' drawn outside them are not included.
    Dim r As G2dRett = Limiti()
    r.Trasforma(tr_rf)
    Return r
  End Function
  '
  ' --- Stringa Info su punto selezionato
  '
  Public Overrides ReadOnly Property InfoStringa() As String
    Get
      Dim sb As New System.Text.StringBuilder
      ' The general info string identifies only the element type, with no vertex data.
      sb.Append("|elemento=versante|")
      Return sb.ToString
    End Get
  End Property
  '
  '
  Public Overrides Function InfoStringaPunto(ByRef pf As G2dPunto,
                                   ByVal dis As WGdiDisegnatore,
                                   ByVal tr_rf As G2dTrasf,
                                   ByVal ist As CadInsStili) As String
    Dim d As Double, idlat, idver As Integer
    Dim tr_if As New G2dTrasf
    ' The inverse transform maps the picked point from drawing coordinates back into the element's
    ' frame, where the vertices live.
    tr_rf.Inversa(tr_if)
    Dim pc As G2dPunto = tr_if.Trasforma(pf)
    m_p.LatoVicino(pc, idlat, idver, d)
    ' LatoVicino's distance is square-rooted here, so it is handled as a squared distance.
    d = Math.Sqrt(d)
    ' --
    Dim sb As New System.Text.StringBuilder
    ' Fields are pipe-separated key=value pairs: vertex count, nearest side index, nearest vertex
    ' index, and distance.
    sb.AppendFormat("|elemento=versante|nver={0}", m_p.NumVertici)
    sb.AppendFormat("|ilat={0}", idlat)
    sb.AppendFormat("|iver={0}", idver)
    sb.AppendFormat("|dist={0}|", d)
    '--
    Return sb.ToString
  End Function
  '
  '
  ' --- Distanza punto-soggetto fino al quale l'elemento è selezionabile
  '
  Public Overrides Function Distanza(ByVal p0 As G2dPunto,
                    ByVal dis As WGdiDisegnatore,
                    ByVal tr_rf As G2dTrasf,
                    ByVal ist As CadInsStili) As Double
    Dim dist As Double   '  distanza
    'Funzione distanza con segnale sul rif.disegno
    Dim tr_rif As New G2dTrasf
    ' Same frame change as in InfoStringaPunto, so the distance is measured against untransformed
    ' vertices.
    tr_rf.Inversa(tr_rif)
    Dim pc As G2dPunto = tr_rif.Trasforma(p0)
    dist = m_p.Distanza(pc)
    ' The element-frame distance is scaled back through tr_rf so the caller can compare it in
    ' drawing units.
    Return tr_rf.Trasforma(dist)       'Distanza nel riferimento globale
  End Function
  '
#End Region 'Funzioni Geometriche
  '
  '------------------------------------------------------------------
  '
  '       Funzioni di disegno
  '
  '------------------------------------------------------------------
#Region "Disegno"
  '
  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore,
                                          ByVal tr_rf As G2dTrasf,                ' --- Trasformaz. dal rif.del Soggetto a quello del Disegno
                                          ByVal tr_fd As G2dTrasf,                ' --- Trasformaz. dal rif.del Disegno a quello del Dispositivo 
                                          ByVal ist As CadInsStili,                ' --- Insieme Stili
                                          ByVal opzd As Cad.OpzDisegno)                ' --- Opzioni di disegno
    '
    Const sp_lin As Single = 3.5
    '
    Dim stt As New CadStileTratto
    stt.DimensioniStile = Cad.DimensioniStile.InMillimetri
    stt.Tratto.Spessore = sp_lin
    '
    Dim f As Single
    Dim r As G2dRett = m_p.Limiti
    ' Label text height follows the profile size: bounds of 300 by 60 give 300 / 150 = 2 mm.
    f = CSng(Math.Max(r.Base, r.Altezza) / 150.0)
    ' Very small profiles would give unreadable text, so height is floored; bounds of 0.5 give
    ' 0.0033, raised to 0.01.
    f = Math.Max(f, 0.01F)
    '
    For i As Integer = 0 To m_p.NumVertici - 2
      Dim sg As New G2dSegmento(m_p.Vertice(i), m_p.Vertice(i + 1))
      ' Segment i takes its colour from the terrain index stored for its starting vertex i in
      ' cm_vrs_PunTer.
      Cad.DisegnaSegmento(dis, sg, tr_rf, tr_fd, cm_ter_colr(cm_vrs_PunTer(i)), stt, opzd)
    Next
    '
    '
    If m_dv = True Then
      ' --- Stile per testo
      Dim stt_txt As New CadStileTesto
      stt_txt.DimensioniStile = Cad.DimensioniStile.InMillimetri
      ' This height is f from above, so labels scale with the profile's extent rather than with
      ' the zoom.
      stt_txt.Testo.Altezza = f
      stt_txt.Testo.NomeFont = "Arial"
      stt_txt.UsaSfondo = True
      stt_txt.UsaBordo = True
      stt_txt.TrattoBordo.Spessore = 0.01
      stt_txt.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
      stt_txt.RiempimentoBordo.Colore = System.Drawing.Color.Black
      stt_txt.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
      stt_txt.RiempimentoSfondo.Colore = System.Drawing.Color.WhiteSmoke

      Dim str As String = ""
      ' Labels are numbered from 1, while vertex indices start at 0.
      For i As Integer = 0 To m_p.NumVertici - 1
        ' --- seleziono il testo del punto
        If m_dt = 0 Then
          ' Vertex index 2 at (12.5, 4) with m_dt = 0 gives the label "3(x=12.5;z=4)".
          str = String.Format("{2}(x={0};z={1})", m_p.Vertice(i).x, m_p.Vertice(i).y, i + 1)
        ElseIf m_dt = 1 Then
          str = String.Format("{0}", i + 1)
        Else
          ' With any other m_dt value the text is empty, but DisegnaTesto is still called for each
          ' vertex.
          str = ""
        End If
        ' --- Disegno il testo
        Cad.DisegnaTesto(dis, m_p.Vertice(i), str, 0, New G2d.Allineamento(AllinOriz.Sinistra, AllinVert.Sopra), tr_rf, tr_fd, Color.Blue, stt_txt, opzd)

      Next
    End If
  End Sub
#End Region
  '
  '------------------------------------------------------------------
  '
  '       Intersezioni con altri elementi grafici
  '
  '------------------------------------------------------------------
#Region "Intersezioni con altri elementi grafici"
  '
  Public Overrides Function Interseca(ByVal lin As IG2dLinea) As Boolean
    ' The element takes part in no intersection tests; every overload reports none.
    Return False
  End Function
  '
  Public Overrides Function Interseca(ByVal lin As IG2dLinea, ByVal ip As G2dInsPunti) As Integer
    Return 0
  End Function
  '
  Public Overrides Function Interseca(ByVal ele As CadElemento) As Boolean
    Return False
  End Function
  '
  Public Overrides Function Interseca(ByVal ele As CadElemento, ByVal ip As G2dInsPunti) As Integer
    Return 0
  End Function
  '
  Public Overrides Function Interseca(ByVal p0 As G2dPunto,
                                                     ByVal p1 As G2dPunto,
                                                     ByVal dis As WGdiDisegnatore,
                                                     ByVal tr As G2dTrasf,
                                                     ByVal ist As CadInsStili) As Boolean
    '
    Return False
    '
  End Function
  '
  Public Overrides Function Interseca(ByVal p0 As G2dPunto,
                                                    ByVal p1 As G2dPunto,
                                                    ByVal ip As G2dInsPunti,
                                                ByVal dis As WGdiDisegnatore,
                                                ByVal tr As G2dTrasf,
                                                ByVal ist As CadInsStili) As Integer
    '
    Return 0
    '
  End Function
  '
#End Region
  '
  '------------------------------------------------------------------
  '
  '       Contatto con altri elementi grafici
  '
  '------------------------------------------------------------------
#Region "Contatto con altri elementi grafici"
  '
  '
  Public Overrides Function Proietta(ByVal p As G2dPunto,
                 ByRef ppr As G2dPunto) As Boolean
    ' Projection onto the profile is not provided, so ppr is never set.
    Return False
    '
  End Function
  '
#End Region
  '
  '------------------------------------------------------------------
  '
  '       Trasformazioni geometriche
  '
  '------------------------------------------------------------------
#Region "Trasformazioni geometriche"
  '
  Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
  End Sub
  '
#End Region
  '
  '------------------------------------------------------------------
  '
  '       Funzioni virtuali di servizio
  '
  '------------------------------------------------------------------
#Region "Funzioni virtuali di servizio"
  '
  Public Overrides Function Clone() As CadElemento
    ' The clone re-reads the shared arrays instead of copying m_p, so an edit made with pdef False
    ' is not carried into the copy.
    Return New PrxVersante(m_dt, m_dv)
  End Function
  '
#End Region
  '
  '
End Class

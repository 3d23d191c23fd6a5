''' <summary>
''' Funzioni di servizio degli elementi grafici: conversioni tra foglio e reale, stili
''' provvisori costruiti dai dati degli stili composti, frecce e caselle dei testi.
''' </summary>
Friend Module CadGrafica

  ''' <summary>
  ''' Rettangolo che contiene i punti v; un rettangolo nullo nell'origine se v è vuoto.
  ''' </summary>
  Friend Function Rettangolo(ByVal v As IEnumerable(Of G2dPunto)) As G2dRett
    Dim x0 As Double = Double.MaxValue, y0 As Double = Double.MaxValue
    Dim x1 As Double = Double.MinValue, y1 As Double = Double.MinValue
    For Each p As G2dPunto In v
      x0 = Math.Min(x0, p.x) : y0 = Math.Min(y0, p.y)
      x1 = Math.Max(x1, p.x) : y1 = Math.Max(y1, p.y)
    Next
    If x0 > x1 Then Return New G2dRett(G2dPunto.Zero, G2dPunto.Zero)
    Return New G2dRett(New G2dPunto(x0, y0), New G2dPunto(x1, y1))
  End Function

  ''' <summary>
  ''' Rettangolo che contiene i due rettangoli.
  ''' </summary>
  Friend Function Unione(ByVal a As G2dRett, ByVal b As G2dRett) As G2dRett
    If a Is Nothing Then Return b
    If b Is Nothing Then Return a
    Return New G2dRett(New G2dPunto(Math.Min(a.p0.x, b.p0.x), Math.Min(a.p0.y, b.p0.y)), _
                       New G2dPunto(Math.Max(a.p1.x, b.p1.x), Math.Max(a.p1.y, b.p1.y)))
  End Function

  ''' <summary>
  ''' Punto del segmento ab più vicino a p.
  ''' </summary>
  Friend Function PuntoVicinoSegmento(ByVal p As G2dPunto, ByVal a As G2dPunto, ByVal b As G2dPunto) As G2dPunto
    Dim ppr As G2dPunto
    If G2d.ProiettaPuntoSuSegmento(a, b, p, ppr) Then Return ppr
    If G2d.DistanzaPuntoPunto2(p, a) <= G2d.DistanzaPuntoPunto2(p, b) Then Return a
    Return b
  End Function

  ''' <summary>
  ''' Lunghezza reale della lunghezza l del foglio.
  ''' </summary>
  Friend Function RealeDaFoglio(ByVal l As Double, ByVal tr_rf As G2dTrasf) As Double
    Dim f As Double = tr_rf.Trasforma(1.0)
    If f <= 0.0 Then Return l
    Return l / f
  End Function

  ''' <summary>
  ''' Lunghezza nel foglio della lunghezza l espressa nelle dimensioni di stile dim.
  ''' </summary>
  Friend Function FoglioDaStile(ByVal l As Double, ByVal dimst As Cad.DimensioniStile, ByVal tr_rf As G2dTrasf) As Double
    Select Case dimst
      Case Cad.DimensioniStile.InMetri
        Return tr_rf.Trasforma(l)
      Case Cad.DimensioniStile.AssolutoPS
        Return l * 25.4 / 72.0
      Case Else
        Return l
    End Select
  End Function

  ''' <summary>
  ''' Lunghezza reale della lunghezza l espressa nelle dimensioni di stile dim.
  ''' </summary>
  Friend Function RealeDaStile(ByVal l As Double, ByVal dimst As Cad.DimensioniStile, ByVal tr_rf As G2dTrasf) As Double
    Return RealeDaFoglio(FoglioDaStile(l, dimst, tr_rf), tr_rf)
  End Function

  ''' <summary>
  ''' Stile di tratto provvisorio con il tratto dt.
  ''' </summary>
  Friend Function Tratto(ByVal dt As CadDatiTratto, ByVal dimst As Cad.DimensioniStile) As CadStileTratto
    Dim s As New CadStileTratto
    s.DimensioniStile = dimst
    s.Tratto.Spessore = dt.Spessore
    s.Tratto.Tratteggio = dt.Tratteggio
    Return s
  End Function

  ''' <summary>
  ''' Stile di retino provvisorio pieno del colore col.
  ''' </summary>
  Friend Function RetinoPieno(ByVal col As Color) As CadStileRetino
    Dim s As New CadStileRetino
    s.UsaRiempimento = True
    s.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
    s.Riempimento.Colore = If(col.IsEmpty, Color.Black, col)
    Return s
  End Function

  ''' <summary>
  ''' Stile di testo provvisorio con il glifo dg e, se richiesti, sfondo e bordo.
  ''' </summary>
  Friend Function Testo(ByVal dg As CadDatiGlifo, ByVal dimst As Cad.DimensioniStile, _
                        ByVal usasf As Boolean, ByVal sf As CadDatiTinta, _
                        ByVal usabo As Boolean, ByVal tb As CadDatiTratto, ByVal bo As CadDatiTinta) As CadStileTesto
    Dim s As New CadStileTesto
    s.DimensioniStile = dimst
    s.Testo.Altezza = dg.Altezza
    s.Testo.NomeFont = dg.NomeFont
    s.UsaSfondo = usasf
    If sf IsNot Nothing Then s.RiempimentoSfondo = sf
    s.UsaBordo = usabo
    If tb IsNot Nothing Then s.TrattoBordo.Spessore = tb.Spessore
    If bo IsNot Nothing Then s.RiempimentoBordo = bo
    Return s
  End Function

  ''' <summary>
  ''' Punta di freccia in p, rivolta nella direzione d, lunga l (reale), del tipo dato: piena,
  ''' aperta (due linee), tacca obliqua o pallino.
  ''' </summary>
  Friend Sub Freccia(ByVal dis As WGdiDisegnatore, ByVal p As G2dPunto, ByVal d As G2dVettore, ByVal l As Double, _
                     ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal col As Color, ByVal stt As CadStileTratto, _
                     ByVal opzd As Cad.OpzDisegno, Optional ByVal tipo As Cad.TipoPuntaFreccia = Cad.TipoPuntaFreccia.FrecciaPiena)
    If d.Nullo() OrElse l <= 0 Then Exit Sub
    d.Versore()
    Dim n As G2dVettore = d.Ruotato90a()
    Dim b As G2dPunto = p - l * d
    Select Case tipo
      Case Cad.TipoPuntaFreccia.Obliqua
        Dim o As G2dVettore = d + n
        o.Versore()
        Cad.DisegnaSegmento(dis, New G2dSegmento(p - (l / 2) * o, p + (l / 2) * o), tr_rf, tr_fd, col, stt, opzd)
      Case Cad.TipoPuntaFreccia.Pallino, Cad.TipoPuntaFreccia.PuntoQuota
        Cad.DisegnaCerchio(dis, New G2dCerchio(p, l / 4), tr_rf, tr_fd, col, stt, RetinoPieno(col), opzd)
      Case Cad.TipoPuntaFreccia.daDxSoloDuaLinee
        Cad.DisegnaSegmento(dis, New G2dSegmento(p, b + (l / 4) * n), tr_rf, tr_fd, col, stt, opzd)
        Cad.DisegnaSegmento(dis, New G2dSegmento(p, b - (l / 4) * n), tr_rf, tr_fd, col, stt, opzd)
      Case Else
        ' piena; chiusa a 30 gradi: semiapertura di 15 gradi
        Dim h As Double = If(tipo = Cad.TipoPuntaFreccia.Chiusa_30_deg, l * Math.Tan(Math.PI / 12), l / 6.0)
        Dim v As New List(Of G2dPunto)
        v.Add(p)
        v.Add(b + h * n)
        v.Add(b - h * n)
        Cad.DisegnaPolilinea(dis, v, True, tr_rf, tr_fd, col, stt, RetinoPieno(col), opzd)
    End Select
  End Sub

  ''' <summary>
  ''' Angolo che rende leggibile un testo nella direzione ang: mai capovolto.
  ''' </summary>
  Friend Function AngoloLeggibile(ByVal ang As Double) As Double
    Dim a As Double = ang Mod (2 * Math.PI)
    If a < 0 Then a += 2 * Math.PI
    If a > Math.PI / 2 + 0.000001 AndAlso a <= 3 * Math.PI / 2 + 0.000001 Then a -= Math.PI
    Return a
  End Function

  ''' <summary>
  ''' Larghezza e altezza del testo s di altezza h (nella stessa unità di h).
  ''' </summary>
  Friend Function MisuraTesto(ByVal s As String, ByVal font As String, ByVal h As Double) As SizeF
    Dim sz As SizeF = WGdiDisegnatore.MisuraTesto(s, font, 100.0)
    Return New SizeF(CSng(sz.Width * h / 100.0), CSng(sz.Height * h / 100.0))
  End Function

  ''' <summary>
  ''' Vertici della casella del testo s di altezza h, nel punto p, ruotato dell'angolo ang e
  ''' disposto secondo all (stesso riferimento di p e h, asse y verso l'alto).
  ''' </summary>
  Friend Function CasellaTesto(ByVal p As G2dPunto, ByVal s As String, ByVal font As String, ByVal h As Double, _
                               ByVal ang As Double, ByVal all As G2d.Allineamento) As G2dPunto()
    Dim sz As SizeF = MisuraTesto(s, font, h)
    Dim w As Double = sz.Width, hh As Double = sz.Height
    Dim x0, y0 As Double
    Select Case all.Oriz
      Case G2d.AllinOriz.Centro : x0 = -w / 2
      Case G2d.AllinOriz.Destra : x0 = -w
      Case Else : x0 = 0
    End Select
    Select Case all.Vert
      Case G2d.AllinVert.Sopra : y0 = 0
      Case G2d.AllinVert.Centro : y0 = -hh / 2
      Case G2d.AllinVert.Base : y0 = -(hh - 0.8 * h)
      Case Else : y0 = -hh
    End Select
    Dim c As Double = Math.Cos(ang), sn As Double = Math.Sin(ang)
    Dim loc() As Double = {x0, y0, x0 + w, y0, x0 + w, y0 + hh, x0, y0 + hh}
    Dim v(3) As G2dPunto
    For i As Integer = 0 To 3
      Dim lx As Double = loc(2 * i), ly As Double = loc(2 * i + 1)
      v(i) = New G2dPunto(p.x + lx * c - ly * sn, p.y + lx * sn + ly * c)
    Next
    Return v
  End Function

  ''' <summary>
  ''' Distanza del punto p dal poligono v (zero all'interno).
  ''' </summary>
  Friend Function DistanzaPoligono(ByVal p As G2dPunto, ByVal v() As G2dPunto) As Double
    If G2d.PuntoInPoli(v, v.Length, p) <> 0 Then Return 0.0
    Dim d As Double = Double.MaxValue
    For i As Integer = 0 To v.Length - 1
      d = Math.Min(d, G2d.DistanzaPuntoSegmento(p, v(i), v((i + 1) Mod v.Length)))
    Next
    Return d
  End Function

End Module

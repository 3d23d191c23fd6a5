''' <summary>
''' Spinta delle terre su un muro con il metodo del cuneo di tentativo.
''' </summary>
''' <remarks>
''' Convenzioni (le stesse delle classi annidate):
''' - il profilo del muro va dalla testa (vertice 0) al piede (ultimo vertice) e il terreno sta
'''   dalla parte delle x crescenti;
''' - il profilo del terreno parte dalla testa del muro e va verso le x crescenti;
''' - gli strati sono in ordine dall'alto: il bordo superiore dello strato 0 è il profilo del
'''   terreno, quello dello strato i &gt; 0 è la retta (PuntoStrato, VettoreStrato);
''' - le forze dei risultati sono quelle che il muro esercita sul terreno: la spinta sul muro è
'''   la forza opposta (per la spinta attiva la componente x delle forze è positiva);
''' - angoli in gradi nei dati, forze per unità di profondità moltiplicate per la profondità.
''' </remarks>
Partial Public NotInheritable Class GeoMuroSpintaCuneo
  Implements IErrAutoDiagnosi

#Region " Dati "

  Private m_prf_mur As G2dPolilinea
  Private m_prf_ter As G2dPolilinea
  Private m_str_ds As List(Of DatiStrato)
  Private m_str_dr As DatiRiempimento
  Private m_fal_df As DatiFalda
  Private m_car_co As List(Of DatiCaricoConcentrato)
  Private m_car_di As List(Of DatiCaricoDistribuito)
  Private m_daz As DatiAzioni
  Private m_prof As Double
  Private m_prec As Double
  Private m_passo As Double

  ''' <summary>Ampiezza (gradi) dell'intervallo di ricerca del cuneo peggiore attorno all'inclinazione di Rankine.</summary>
  Private Const DEVIAZIONE_MAX As Double = 44.0

  Public Sub New()
    m_prf_mur = New G2dPolilinea()
    m_prf_ter = New G2dPolilinea()
    m_str_ds = New List(Of DatiStrato)()
    m_str_dr = New DatiRiempimento()
    m_fal_df = New DatiFalda()
    m_car_co = New List(Of DatiCaricoConcentrato)()
    m_car_di = New List(Of DatiCaricoDistribuito)()
    m_daz = New DatiAzioni()
    m_prof = 1.0
    m_prec = 0.001
    m_passo = 1.0
  End Sub

  ''' <summary>Muro e terreno dati; strati, falda, carichi e azioni da impostare.</summary>
  Public Sub New(ByVal prf_mur As G2dPolilinea, ByVal prf_ter As G2dPolilinea)
    Me.New()
    ProfiloMuro = prf_mur
    ProfiloTerreno = prf_ter
  End Sub

  ''' <summary>Profilo del muro a contatto con il terreno, dalla testa al piede.</summary>
  Public Property ProfiloMuro As G2dPolilinea
    Get
      Return m_prf_mur
    End Get
    Set(ByVal value As G2dPolilinea)
      m_prf_mur = If(value, New G2dPolilinea())
    End Set
  End Property

  ''' <summary>Profilo del piano campagna a monte del muro, verso le x crescenti.</summary>
  Public Property ProfiloTerreno As G2dPolilinea
    Get
      Return m_prf_ter
    End Get
    Set(ByVal value As G2dPolilinea)
      m_prf_ter = If(value, New G2dPolilinea())
    End Set
  End Property

  ''' <summary>Strati dall'alto verso il basso.</summary>
  Public ReadOnly Property Strati As List(Of DatiStrato)
    Get
      Return m_str_ds
    End Get
  End Property

  Public Property Riempimento As DatiRiempimento
    Get
      Return m_str_dr
    End Get
    Set(ByVal value As DatiRiempimento)
      m_str_dr = If(value, New DatiRiempimento())
    End Set
  End Property

  Public Property Falda As DatiFalda
    Get
      Return m_fal_df
    End Get
    Set(ByVal value As DatiFalda)
      m_fal_df = If(value, New DatiFalda())
    End Set
  End Property

  Public Property Azioni As DatiAzioni
    Get
      Return m_daz
    End Get
    Set(ByVal value As DatiAzioni)
      m_daz = If(value, New DatiAzioni())
    End Set
  End Property

  ''' <summary>Profondità del tratto di muro (1 per le forze a metro).</summary>
  Public Property Profondita As Double
    Get
      Return m_prof
    End Get
    Set(ByVal value As Double)
      m_prof = value
    End Set
  End Property

  ''' <summary>Tolleranza geometrica (nelle unità delle coordinate).</summary>
  Public Property Precisione As Double
    Get
      Return m_prec
    End Get
    Set(ByVal value As Double)
      m_prec = value
    End Set
  End Property

  ''' <summary>Passo (gradi) dei cunei di tentativo nella ricerca del cuneo peggiore.</summary>
  Public Property PassoAngolo As Double
    Get
      Return m_passo
    End Get
    Set(ByVal value As Double)
      m_passo = value
    End Set
  End Property

  Public Sub AggiungiStrato(ByVal ds As DatiStrato)
    m_str_ds.Add(ds)
  End Sub

  Public Sub AggiungiCaricoConcentrato(ByVal cc As DatiCaricoConcentrato)
    m_car_co.Add(cc)
  End Sub

  Public Sub AggiungiCaricoDistribuito(ByVal cd As DatiCaricoDistribuito)
    m_car_di.Add(cd)
  End Sub

#End Region

#Region " Calcolo "

  ''' <summary>
  ''' Spinta sul tratto di muro che va dalla testa alla quota y: cuneo peggiore tra quelli di
  ''' tentativo (massima reazione orizzontale del muro per la spinta attiva e a riposo, minima
  ''' per la passiva). passo è il passo angolare in gradi (0 o meno: PassoAngolo). Restituisce
  ''' Nothing se i dati non sono validi o la quota non taglia il muro.
  ''' </summary>
  Public Function CalcolaSpinta(ByVal y As Double, ByVal ts As TipoSpinta, ByVal passo As Double) As DatiSpinta
    If Controlla() > 0 Then Return Nothing
    Dim pc As G2dPunto
    Dim ipc As Integer
    IntersecaProfiloMuroConRettaOrizzontale(m_prf_mur, y, pc, ipc, m_prec)
    If ipc < 0 Then Return Nothing
    If passo <= 0.0 Then passo = m_passo
    Return CalcolaSpintaPeggiore(m_prf_mur, m_prf_ter, m_str_ds, m_str_dr, m_fal_df, m_car_co, m_car_di, m_daz, m_prof, pc, ipc, ts, m_prec, passo)
  End Function

  ''' <summary>
  ''' Forze e pressioni lungo il muro: il cuneo peggiore è cercato in punti distanti in quota al
  ''' più dmax. Nothing con dati non validi.
  ''' </summary>
  Public Function CalcolaForzePressioni(ByVal ts As TipoSpinta, ByVal dmax As Double) As DatiForzePressioni
    If Controlla() > 0 Then Return Nothing
    Dim dfp As New DatiForzePressioni()
    dfp.CalcolaMinMax(m_prf_mur, m_prf_ter, m_str_ds, m_str_dr, m_fal_df, m_car_co, m_car_di, m_daz, m_prof, dmax, ts, m_prec)
    Return dfp
  End Function

  ''' <summary>
  ''' Cuneo peggiore per il punto pc del tratto ic del muro. I cunei di tentativo deviano la
  ''' superficie di scivolamento da −44° a +44° (passo passo) rispetto all'inclinazione di
  ''' Rankine; vince la massima componente x della reazione del muro (minima per la spinta
  ''' passiva). Se nessun cuneo si forma restituisce il calcolo con deviazione nulla, che porta
  ''' almeno le forze dell'acqua libera.
  ''' </summary>
  Friend Shared Function CalcolaSpintaPeggiore(ByVal prf_mur As G2dPolilinea, ByVal prf_ter As G2dPolilinea,
                                               ByVal str_ds As List(Of DatiStrato), ByVal str_dr As DatiRiempimento,
                                               ByVal fal_df As DatiFalda,
                                               ByVal car_co As List(Of DatiCaricoConcentrato), ByVal car_di As List(Of DatiCaricoDistribuito),
                                               ByVal daz As DatiAzioni, ByVal prof As Double,
                                               ByVal pc As G2dPunto, ByVal ic As Integer,
                                               ByVal ts As TipoSpinta, ByVal prec As Double,
                                               Optional ByVal passo As Double = 1.0) As DatiSpinta
    Dim sds As List(Of DatiStrato) = str_ds
    Dim sdr As DatiRiempimento = str_dr
    Dim tsc As TipoSpinta = DatiPerTipo(ts, sds, sdr)
    If passo <= 0.0 Then passo = 1.0
    Dim nst As Integer = CInt(Math.Floor(DEVIAZIONE_MAX / passo))
    Dim best As DatiSpinta = Nothing
    Dim bestu As Double = 0.0
    For k As Integer = -nst To nst
      Dim sp As New DatiSpinta()
      sp.CalcolaSpinta(prf_mur, prf_ter, sds, sdr, fal_df, car_co, car_di, daz, prof, pc, ic, New OpzioniSpinta(tsc, k * passo), prec)
      If sp.Cuneo Is Nothing OrElse sp.Forze Is Nothing Then Continue For
      Dim u As Double = sp.ForzaRisultante().u
      If tsc = TipoSpinta.Passiva AndAlso Not CuneoPassivoAmmissibile(sp, u) Then Continue For
      If best Is Nothing OrElse (tsc = TipoSpinta.Passiva AndAlso u < bestu) OrElse (tsc <> TipoSpinta.Passiva AndAlso u > bestu) Then
        best = sp
        bestu = u
      End If
    Next
    If best Is Nothing Then
      best = New DatiSpinta()
      best.CalcolaSpinta(prf_mur, prf_ter, sds, sdr, fal_df, car_co, car_di, daz, prof, pc, ic, New OpzioniSpinta(tsc, 0.0), prec)
    End If
    Return best
  End Function

  ''' <summary>
  ''' Un cuneo passivo conta solo se il muro lo spinge (u &gt; 0) e la base di ogni striscia è
  ''' compressa: oltre φ + inclinazione = 90° le equazioni danno forze senza significato.
  ''' </summary>
  Private Shared Function CuneoPassivoAmmissibile(ByVal sp As DatiSpinta, ByVal u As Double) As Boolean
    If u <= 0.0 Then Return False
    For j As Integer = 0 To sp.Forze.TerrenoNumeroStrisce - 1
      If sp.Forze(j).ForzaReazioneBase.v < 0.0 Then Return False
    Next
    Return True
  End Function

  ''' <summary>
  ''' Tipo di cuneo da calcolare per ts. La spinta a riposo è quella attiva di un terreno con
  ''' l'angolo d'attrito mobilitato φm per cui Ka(φm) = K0 = 1 − sin φ (Jaky), cioè
  ''' sin φm = (1 − K0) / (1 + K0), senza coesione, aderenza e attrito con il muro: per muro
  ''' verticale e terreno orizzontale dà K0 γ H² / 2. In quel caso sds e sdr sono sostituiti.
  ''' </summary>
  Private Shared Function DatiPerTipo(ByVal ts As TipoSpinta, ByRef sds As List(Of DatiStrato), ByRef sdr As DatiRiempimento) As TipoSpinta
    If ts <> TipoSpinta.A_riposo Then Return ts
    Dim lst As New List(Of DatiStrato)(sds.Count)
    For Each ds As DatiStrato In sds
      lst.Add(ds.ARiposo())
    Next
    sds = lst
    sdr = sdr.ARiposo()
    Return TipoSpinta.Attiva
  End Function

  ''' <summary>Angolo d'attrito mobilitato (gradi) che dà la spinta a riposo di Jaky.</summary>
  Friend Shared Function FiMobilitatoRiposo(ByVal fi As Double) As Double
    Dim k0 As Double = 1.0 - Math.Sin(fi * Math.PI / 180.0)
    Return Math.Asin((1.0 - k0) / (1.0 + k0)) * 180.0 / Math.PI
  End Function

#End Region

#Region " Funzioni geometriche "

  ''' <summary>
  ''' Primo punto in cui il raggio (p, v) incontra il profilo del terreno. ii è l'indice del
  ''' tratto colpito; se nessun tratto è colpito il profilo si considera prolungato in
  ''' orizzontale: −2 per il prolungamento oltre l'ultimo vertice, −1 per quello prima del primo,
  ''' −3 se il raggio non incontra nulla.
  ''' </summary>
  Private Shared Sub IntersecaProfiloTerrenoConRaggio(ByVal prf As G2dPolilinea, ByVal p As G2dPunto, ByVal v As G2dVettore,
                                                      ByRef pi As G2dPunto, ByRef ii As Integer, ByVal prec As Double)
    ii = -3
    pi = G2dPunto.Zero
    If prf Is Nothing OrElse prf.NumVertici < 1 OrElse v.Nullo() Then Return
    Dim dmin As Double = Double.MaxValue
    For k As Integer = 0 To prf.NumVertici - 2
      Dim q0 As G2dPunto = G2dPunto.Zero
      Dim q1 As G2dPunto = G2dPunto.Zero
      Dim np As Integer = G2d.IntersecaSegmentoRaggio(prf(k), prf(k + 1), p, v, q0, q1, prec)
      If np = 2 AndAlso G2d.DistanzaPuntoPunto2(p, q1) < G2d.DistanzaPuntoPunto2(p, q0) Then q0 = q1
      If np >= 1 Then
        Dim d As Double = G2d.DistanzaPuntoPunto2(p, q0)
        If d < dmin - prec * prec Then
          dmin = d
          ii = k
          pi = q0
        End If
      End If
    Next
    If ii >= 0 Then Return
    Dim q As G2dPunto = G2dPunto.Zero
    Dim pu As G2dPunto = prf(prf.NumVertici - 1)
    If G2d.IntersecaRaggioRetta(p, v, pu, G2dVettore.VersoreIx, q, prec) = 1 AndAlso q.x >= pu.x - prec Then
      ii = -2
      pi = q
      Return
    End If
    Dim pp As G2dPunto = prf(0)
    If G2d.IntersecaRaggioRetta(p, v, pp, G2dVettore.VersoreIx, q, prec) = 1 AndAlso q.x <= pp.x + prec Then
      ii = -1
      pi = q
    End If
  End Sub

  ''' <summary>Distanza di p dal profilo e indice del tratto più vicino (−1 per un profilo senza tratti).</summary>
  Private Shared Sub DistanzaPuntoDaProfiloTerreno(ByVal prf As G2dPolilinea, ByVal p As G2dPunto, ByRef d As Double, ByRef i As Integer)
    d = Double.MaxValue
    i = -1
    For k As Integer = 0 To prf.NumVertici - 2
      Dim dk As Double = G2d.DistanzaPuntoSegmento(p, prf(k), prf(k + 1))
      If dk < d Then
        d = dk
        i = k
      End If
    Next
    If i < 0 AndAlso prf.NumVertici = 1 Then d = G2d.DistanzaPuntoPunto(p, prf(0))
  End Sub

  ''' <summary>
  ''' Strato che contiene p: l'ultimo (dall'alto) il cui bordo superiore non sta sopra p; lo
  ''' strato 0 è limitato dal terreno e contiene tutto ciò che sta sopra il bordo dello strato 1.
  ''' −1 senza strati.
  ''' </summary>
  Private Shared Function CercaStratoDaPunto(ByVal str_ds As List(Of DatiStrato), ByVal p As G2dPunto) As Integer
    If str_ds Is Nothing OrElse str_ds.Count = 0 Then Return -1
    For i As Integer = str_ds.Count - 1 To 1 Step -1
      If str_ds(i).PuntoSopraBordo(p) Then Return i
    Next
    Return 0
  End Function

  ''' <summary>
  ''' Taglia con la retta (p, v) ogni poligono della lista e lo sostituisce con i pezzi; i
  ''' poligoni che la retta non attraversa restano come sono.
  ''' </summary>
  Private Shared Sub TagliaPoligoniConRetta(ByVal lst As List(Of DatiPoligono), ByVal p As G2dPunto, ByVal v As G2dVettore, ByVal prec As Double)
    If v.Nullo() Then Return
    Dim nuovi As New List(Of DatiPoligono)(lst.Count + 2)
    For Each dp As DatiPoligono In lst
      Dim tp As New G2dTagliaPoligono()
      tp.PrecisioneDiCalcolo = prec
      tp.Taglia(dp.Poligono, p, v)
      If tp.NumeroPoligoni >= 2 Then
        For k As Integer = 0 To tp.NumeroPoligoni - 1
          nuovi.Add(New DatiPoligono(tp(k)))
        Next
      Else
        nuovi.Add(dp)
      End If
    Next
    lst.Clear()
    lst.AddRange(nuovi)
  End Sub

  ''' <summary>
  ''' Area, baricentro, strato e materiale dei pezzi di una striscia o mensola. I pezzi sotto la
  ''' falda sono terreno bagnato. Se la falda sta sopra il tratto di terreno che chiude in alto la
  ''' zona (vertici di pol da i4 a i5) si aggiunge il poligono d'acqua libera sopra di esso, che
  ''' pesa con Gw. I pezzi di area nulla sono tolti e gli altri ordinati per quota del baricentro.
  ''' </summary>
  Private Shared Sub CompletaDatiPoligoni(ByVal lst As List(Of DatiPoligono), ByVal pol As G2dPoligono,
                                          ByVal i4 As Integer, ByVal i5 As Integer,
                                          ByVal str_ds As List(Of DatiStrato), ByVal fal_df As DatiFalda, ByVal prec As Double)
    For Each dp As DatiPoligono In lst
      dp.Area = dp.Poligono.Area()
      dp.Baricentro = dp.Poligono.Baricentro()
      dp.IndiceStrato = Math.Max(0, CercaStratoDaPunto(str_ds, dp.Baricentro))
      If fal_df.Attiva AndAlso dp.Baricentro.y < fal_df.Quota(dp.Baricentro.x) Then
        dp.Materiale = MaterialePoligono.TerrenoBagnato
      Else
        dp.Materiale = MaterialePoligono.TerrenoAsciutto
      End If
    Next
    lst.RemoveAll(Function(dp As DatiPoligono) dp.Area <= prec * prec)

    ' acqua libera sopra il terreno
    If fal_df.Attiva AndAlso pol IsNot Nothing AndAlso i4 >= 0 AndAlso i5 > i4 AndAlso i5 < pol.NumVertici Then
      For k As Integer = i4 To i5 - 1
        Dim a As G2dPunto = pol(k)
        Dim b As G2dPunto = pol(k + 1)
        If Math.Abs(b.x - a.x) <= prec Then Continue For
        Dim ha As Double = fal_df.Quota(a.x) - a.y
        Dim hb As Double = fal_df.Quota(b.x) - b.y
        If ha <= prec AndAlso hb <= prec Then Continue For
        ' parte sommersa del tratto
        If ha < 0.0 Then
          a = G2d.PuntoSuSegmento(a, b, ha / (ha - hb))
        ElseIf hb < 0.0 Then
          b = G2d.PuntoSuSegmento(a, b, ha / (ha - hb))
        End If
        Dim pw As New G2dPoligono()
        pw.Aggiungi(a)
        pw.Aggiungi(b)
        pw.Aggiungi(New G2dPunto(b.x, Math.Max(b.y, fal_df.Quota(b.x))))
        pw.Aggiungi(New G2dPunto(a.x, Math.Max(a.y, fal_df.Quota(a.x))))
        Dim dw As New DatiPoligono(pw)
        dw.Area = pw.Area()
        If dw.Area <= prec * prec Then Continue For
        dw.Baricentro = pw.Baricentro()
        dw.IndiceStrato = 0
        dw.Materiale = MaterialePoligono.Acqua
        lst.Add(dw)
      Next
    End If

    lst.Sort(New ConfrontaDatiPoligonoPerQuotaBaricentro())
  End Sub

  ''' <summary>
  ''' Vero se il carico in cp agisce sulla zona: cp sta sul bordo superiore (vertici di pol da i2
  ''' a i3) o dentro il poligono.
  ''' </summary>
  Private Shared Function ZonaContieneCarico(ByVal pol As G2dPoligono, ByVal i2 As Integer, ByVal i3 As Integer,
                                             ByVal cp As G2dPunto, ByVal prec As Double) As Boolean
    If pol Is Nothing OrElse pol.NumVertici < 2 Then Return False
    Dim n As Integer = pol.NumVertici
    If i2 >= 0 AndAlso i3 >= 0 AndAlso i2 < n AndAlso i3 < n Then
      Dim k As Integer = i2
      Do While k <> i3
        Dim k1 As Integer = (k + 1) Mod n
        If G2d.DistanzaPuntoSegmento2(cp, pol(k), pol(k1)) <= prec * prec Then Return True
        k = k1
      Loop
      If i2 = i3 AndAlso G2d.DistanzaPuntoPunto2(cp, pol(i2)) <= prec * prec Then Return True
    End If
    Return pol.NumVertici >= 3 AndAlso pol.Contiene(cp)
  End Function

  ''' <summary>
  ''' Indice del pezzo che riceve un carico in p: quello che lo contiene o, in mancanza, quello
  ''' con il bordo più vicino; a parità vince il baricentro più vicino. Con trfl i poligoni
  ''' d'acqua libera non ricevono carichi. −1 se non c'è un pezzo adatto.
  ''' </summary>
  Private Shared Function CercaPoligonoVicino(ByVal lst As List(Of DatiPoligono), ByVal p As G2dPunto, ByVal trfl As Boolean) As Integer
    Dim ord As New List(Of DatiPoligono)(lst)
    ord.Sort(New ConfrontaDatiPoligonoPerDistanzaBaricentro(p))
    Dim best As Integer = -1
    Dim dbest As Double = Double.MaxValue
    For Each dp As DatiPoligono In ord
      If trfl AndAlso dp.Materiale = MaterialePoligono.Acqua Then Continue For
      If dp.Poligono Is Nothing OrElse dp.Poligono.NumVertici < 3 Then Continue For
      Dim d As Double = If(dp.Poligono.Contiene(p), 0.0, dp.Poligono.Distanza(p))
      If d < dbest Then
        dbest = d
        best = lst.IndexOf(dp)
      End If
    Next
    Return best
  End Function

  ''' <summary>
  ''' Forze incognite di una striscia: la reazione della base frb, inclinata dell'angolo te
  ''' sulla verticale (frb = (Fb tan te, Fb)), e la forza di equilibrio sul lato sinistro feq,
  ''' inclinata dell'angolo ga sull'orizzontale (feq = (F, F tan ga)). Le forze note sono htot e
  ''' wtot (componenti x e y dei pesi, dei carichi e della striscia vicina), la coesione coe della
  ''' base, l'acqua ufal sulla base, l'aderenza adm e le reazioni fxm del muro:
  '''   F + Fb tan te = −Hc,  F tan ga + Fb = −Wc
  ''' con Hc e Wc le somme delle componenti note. Con il sistema singolare le incognite sono
  ''' nulle.
  ''' </summary>
  Private Shared Sub CalcolaIncogniteStriscia(ByVal tan_te As Double, ByVal tan_ga As Double,
                                              ByVal htot As Double, ByVal wtot As Double,
                                              ByVal coe As G2dVettore, ByVal ufal As G2dVettore,
                                              ByVal adm As G2dVettore, ByVal fxm As G2dVettore,
                                              ByRef frb As G2dVettore, ByRef feq As G2dVettore)
    Dim hc As Double = htot + coe.u + ufal.u + adm.u + fxm.u
    Dim wc As Double = wtot + coe.v + ufal.v + adm.v + fxm.v
    Dim det As Double = 1.0 - tan_te * tan_ga
    If Math.Abs(det) < 0.000000000001 Then
      frb = G2dVettore.Zero
      feq = G2dVettore.Zero
      Return
    End If
    Dim f As Double = (tan_te * wc - hc) / det
    Dim fb As Double = -wc - f * tan_ga
    frb = New G2dVettore(fb * tan_te, fb)
    feq = New G2dVettore(f, f * tan_ga)
  End Sub

  ''' <summary>
  ''' Punto pc del profilo del muro alla quota y e indice ipc del tratto che lo contiene (il
  ''' primo dalla testa); ipc = −1 se la quota non taglia il muro.
  ''' </summary>
  Private Shared Sub IntersecaProfiloMuroConRettaOrizzontale(ByVal prf_mur As G2dPolilinea, ByVal y As Double,
                                                             ByRef pc As G2dPunto, ByRef ipc As Integer, ByVal prec As Double)
    pc = G2dPunto.Zero
    ipc = -1
    If prf_mur Is Nothing Then Return
    For i As Integer = 0 To prf_mur.NumVertici - 2
      Dim a As G2dPunto = prf_mur(i)
      Dim b As G2dPunto = prf_mur(i + 1)
      Dim ymin As Double = Math.Min(a.y, b.y)
      Dim ymax As Double = Math.Max(a.y, b.y)
      If y < ymin - prec OrElse y > ymax + prec Then Continue For
      ipc = i
      If Math.Abs(b.y - y) <= prec Then
        pc = b
      ElseIf Math.Abs(a.y - y) <= prec Then
        pc = a
      Else
        pc = G2d.PuntoSuSegmento(a, b, (y - a.y) / (b.y - a.y))
      End If
      Return
    Next
  End Sub

  ''' <summary>
  ''' Parte del segmento p0-p1 che sta sotto la falda: q0 e q1 ne sono gli estremi, nello stesso
  ''' verso. Falso se la falda non è attiva o il segmento non è sommerso.
  ''' </summary>
  Private Shared Function IntersecaFaldaConSegmento(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal fal_df As DatiFalda,
                                                    ByRef q0 As G2dPunto, ByRef q1 As G2dPunto) As Boolean
    If fal_df Is Nothing OrElse Not fal_df.Attiva Then Return False
    Dim h0 As Double = fal_df.Quota(p0.x) - p0.y
    Dim h1 As Double = fal_df.Quota(p1.x) - p1.y
    If h0 <= 0.0 AndAlso h1 <= 0.0 Then Return False
    Dim a As G2dPunto = p0
    Dim b As G2dPunto = p1
    If h0 < 0.0 Then
      a = G2d.PuntoSuSegmento(p0, p1, h0 / (h0 - h1))
    ElseIf h1 < 0.0 Then
      b = G2d.PuntoSuSegmento(p0, p1, h0 / (h0 - h1))
    End If
    If G2d.DistanzaPuntoPunto2(a, b) <= 0.0 Then Return False
    q0 = a
    q1 = b
    Return True
  End Function

#End Region

#Region " Diagnosi "

  Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
    Return Controlla(New ErrAscoltaEccezione(Nothing, False))
  End Function

  ''' <summary>
  ''' Controlla profili, strati, falda, profondità e precisione; restituisce il numero di errori.
  ''' </summary>
  Public Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla
    Dim nerr As Integer = aee.NumeroErrori
    If m_prf_mur.NumVertici < 2 Then aee.Errore("Spinta a cuneo: il profilo del muro deve avere almeno due vertici.", Err.LivelloErrore.Errore)
    If m_prf_ter.NumVertici < 2 Then aee.Errore("Spinta a cuneo: il profilo del terreno deve avere almeno due vertici.", Err.LivelloErrore.Errore)
    If m_str_ds.Count = 0 Then aee.Errore("Spinta a cuneo: nessuno strato.", Err.LivelloErrore.Errore)
    For i As Integer = 0 To m_str_ds.Count - 1
      Dim ds As DatiStrato = m_str_ds(i)
      Dim tit As String = String.Format("Spinta a cuneo: strato {0}", i + 1)
      If ds.Fi < 0.0 OrElse ds.Fi >= 90.0 Then aee.ErroreNumeroOltreLimiti(tit & ", angolo d'attrito non valido.", ds.Fi, 0.0, 90.0, UMisGrandezza.AngoloPiano, Err.LivelloErrore.Errore)
      If ds.Coe < 0.0 Then aee.ErroreNumeroOltreLimiteInf(tit & ", coesione negativa.", ds.Coe, 0.0, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
      If ds.Gd <= 0.0 Then aee.ErroreNumeroOltreLimiteInf(tit & ", peso di volume non valido.", ds.Gd, 0.0, UMisGrandezza.PesoDiVolume, Err.LivelloErrore.Errore)
      If ds.Gt < ds.Gd Then aee.ErroreNumeroOltreLimiteInf(tit & ", peso di volume saturo minore di quello secco.", ds.Gt, ds.Gd, UMisGrandezza.PesoDiVolume, Err.LivelloErrore.Errore)
      If i > 0 AndAlso ds.VettoreStrato.Nullo() Then aee.Errore(tit & ", direzione del bordo nulla.", Err.LivelloErrore.Errore)
    Next
    If m_fal_df.Attiva AndAlso m_fal_df.Gw <= 0.0 Then aee.ErroreNumeroOltreLimiteInf("Spinta a cuneo: peso di volume dell'acqua non valido.", m_fal_df.Gw, 0.0, UMisGrandezza.PesoDiVolume, Err.LivelloErrore.Errore)
    If m_prof <= 0.0 Then aee.ErroreNumeroOltreLimiteInf("Spinta a cuneo: profondità non valida.", m_prof, 0.0, UMisGrandezza.Lunghezza, Err.LivelloErrore.Errore)
    If m_prec <= 0.0 Then aee.ErroreNumeroOltreLimiteInf("Spinta a cuneo: precisione non valida.", m_prec, 0.0, UMisGrandezza.Lunghezza, Err.LivelloErrore.Errore)
    Return aee.NumeroErrori - nerr
  End Function

#End Region

#Region " Classi dei dati "

  ''' <summary>
  ''' Uno strato: bordo superiore (per gli strati sotto il primo), parametri di resistenza e pesi
  ''' di volume, attrito e aderenza con il muro (MurTer) e con il terreno (TerTer, sui tratti
  ''' verticali di terreno sopra le mensole).
  ''' </summary>
  Public NotInheritable Class DatiStrato
    Private m_p As G2dPunto
    Private m_v As G2dVettore
    Private m_fi As Double
    Private m_coe As Double
    Private m_gd As Double
    Private m_gt As Double
    Private m_dmt As Double
    Private m_dtt As Double
    Private m_amt As Double
    Private m_att As Double

    Public Sub New()
      Me.New(G2dPunto.Zero, G2dVettore.VersoreIx, 30.0, 0.0, 18.0, 20.0)
    End Sub

    ''' <summary>
    ''' Strato con bordo superiore per p con direzione v, angolo d'attrito fi (gradi), coesione
    ''' coe, pesi di volume secco gd e saturo gt. Attrito muro-terreno e aderenze nulli, attrito
    ''' terreno-terreno pari a fi.
    ''' </summary>
    Public Sub New(ByVal p As G2dPunto, ByVal v As G2dVettore, ByVal fi As Double, ByVal coe As Double, ByVal gd As Double, ByVal gt As Double)
      m_p = p
      VettoreStrato = v
      m_fi = fi
      m_coe = coe
      m_gd = gd
      m_gt = gt
      m_dmt = 0.0
      m_dtt = fi
      m_amt = 0.0
      m_att = 0.0
    End Sub

    ''' <summary>Strato con bordo superiore orizzontale alla quota y.</summary>
    Public Sub New(ByVal y As Double, ByVal fi As Double, ByVal coe As Double, ByVal gd As Double, ByVal gt As Double)
      Me.New(New G2dPunto(0.0, y), G2dVettore.VersoreIx, fi, coe, gd, gt)
    End Sub

    Public Property PuntoStrato As G2dPunto
      Get
        Return m_p
      End Get
      Set(ByVal value As G2dPunto)
        m_p = value
      End Set
    End Property

    ''' <summary>Direzione del bordo superiore, volta verso le x crescenti.</summary>
    Public Property VettoreStrato As G2dVettore
      Get
        Return m_v
      End Get
      Set(ByVal value As G2dVettore)
        If value.u < 0.0 OrElse (value.u = 0.0 AndAlso value.v < 0.0) Then value = -value
        m_v = value
      End Set
    End Property

    ''' <summary>Angolo d'attrito (gradi).</summary>
    Public Property Fi As Double
      Get
        Return m_fi
      End Get
      Set(ByVal value As Double)
        m_fi = value
      End Set
    End Property

    Public Property Coe As Double
      Get
        Return m_coe
      End Get
      Set(ByVal value As Double)
        m_coe = value
      End Set
    End Property

    ''' <summary>Peso di volume secco (sopra falda).</summary>
    Public Property Gd As Double
      Get
        Return m_gd
      End Get
      Set(ByVal value As Double)
        m_gd = value
      End Set
    End Property

    ''' <summary>Peso di volume saturo (sotto falda).</summary>
    Public Property Gt As Double
      Get
        Return m_gt
      End Get
      Set(ByVal value As Double)
        m_gt = value
      End Set
    End Property

    ''' <summary>Angolo d'attrito muro-terreno (gradi).</summary>
    Public Property DeltaMurTer As Double
      Get
        Return m_dmt
      End Get
      Set(ByVal value As Double)
        m_dmt = value
      End Set
    End Property

    ''' <summary>Angolo d'attrito terreno-terreno (gradi).</summary>
    Public Property DeltaTerTer As Double
      Get
        Return m_dtt
      End Get
      Set(ByVal value As Double)
        m_dtt = value
      End Set
    End Property

    ''' <summary>Aderenza muro-terreno (forza per unità di superficie).</summary>
    Public Property AdMurTer As Double
      Get
        Return m_amt
      End Get
      Set(ByVal value As Double)
        m_amt = value
      End Set
    End Property

    ''' <summary>Aderenza terreno-terreno (forza per unità di superficie).</summary>
    Public Property AdTerTer As Double
      Get
        Return m_att
      End Get
      Set(ByVal value As Double)
        m_att = value
      End Set
    End Property

    Public Function FiRadianti() As Double
      Return m_fi * Math.PI / 180.0
    End Function

    Public Function DeltaMurTerRadianti() As Double
      Return m_dmt * Math.PI / 180.0
    End Function

    Public Function DeltaTerTerRadianti() As Double
      Return m_dtt * Math.PI / 180.0
    End Function

    ''' <summary>Vero se p sta sopra il bordo superiore dello strato o su di esso.</summary>
    Friend Function PuntoSopraBordo(ByVal p As G2dPunto) As Boolean
      Dim d As G2dVettore = p - m_p
      Return m_v.ProdVett(d) >= 0.0
    End Function

    Public Function Clone() As DatiStrato
      Return DirectCast(Me.MemberwiseClone(), DatiStrato)
    End Function

    ''' <summary>Copia con l'attrito mobilitato della spinta a riposo, senza coesione, attriti e aderenze.</summary>
    Friend Function ARiposo() As DatiStrato
      Dim c As DatiStrato = Clone()
      c.m_fi = FiMobilitatoRiposo(m_fi)
      c.m_coe = 0.0
      c.m_dmt = 0.0
      c.m_dtt = 0.0
      c.m_amt = 0.0
      c.m_att = 0.0
      Return c
    End Function
  End Class

  ''' <summary>
  ''' Falda: quota della superficie libera (retta per PuntoFalda con direzione VettoreFalda) e
  ''' peso di volume dell'acqua.
  ''' </summary>
  Public NotInheritable Class DatiFalda
    Private m_att As Boolean
    Private m_p As G2dPunto
    Private m_v As G2dVettore
    Private m_gw As Double

    ''' <summary>Falda non attiva.</summary>
    Public Sub New()
      m_att = False
      m_p = G2dPunto.Zero
      m_v = G2dVettore.VersoreIx
      m_gw = 10.0
    End Sub

    ''' <summary>Falda attiva orizzontale alla quota y.</summary>
    Public Sub New(ByVal y As Double, ByVal gw As Double)
      Me.New(New G2dPunto(0.0, y), G2dVettore.VersoreIx, gw)
    End Sub

    ''' <summary>Falda attiva con superficie per p con direzione v.</summary>
    Public Sub New(ByVal p As G2dPunto, ByVal v As G2dVettore, ByVal gw As Double)
      m_att = True
      m_p = p
      m_v = v
      m_gw = gw
    End Sub

    Public Property Attiva As Boolean
      Get
        Return m_att
      End Get
      Set(ByVal value As Boolean)
        m_att = value
      End Set
    End Property

    Public Property PuntoFalda As G2dPunto
      Get
        Return m_p
      End Get
      Set(ByVal value As G2dPunto)
        m_p = value
      End Set
    End Property

    Public Property VettoreFalda As G2dVettore
      Get
        Return m_v
      End Get
      Set(ByVal value As G2dVettore)
        m_v = value
      End Set
    End Property

    ''' <summary>Peso di volume dell'acqua.</summary>
    Public Property Gw As Double
      Get
        Return m_gw
      End Get
      Set(ByVal value As Double)
        m_gw = value
      End Set
    End Property

    ''' <summary>Quota della falda all'ascissa x (quella di PuntoFalda per una direzione verticale).</summary>
    Public Function Quota(ByVal x As Double) As Double
      If Math.Abs(m_v.u) <= 0.0 Then Return m_p.y
      Return m_p.y + (x - m_p.x) * m_v.v / m_v.u
    End Function
  End Class

  ''' <summary>
  ''' Riempimento a ridosso del muro: tra il muro e l'ascissa X i parametri dello strato sono
  ''' sostituiti da quelli del riempimento.
  ''' </summary>
  Public NotInheritable Class DatiRiempimento
    Private m_att As Boolean
    Private m_x As Double
    Private m_ds As DatiStrato

    ''' <summary>Riempimento non attivo.</summary>
    Public Sub New()
      m_att = False
      m_x = 0.0
      m_ds = New DatiStrato()
    End Sub

    ''' <summary>Riempimento attivo fino all'ascissa x con i parametri di ds.</summary>
    Public Sub New(ByVal x As Double, ByVal ds As DatiStrato)
      m_att = True
      m_x = x
      m_ds = If(ds, New DatiStrato())
    End Sub

    Public Property Attivo As Boolean
      Get
        Return m_att
      End Get
      Set(ByVal value As Boolean)
        m_att = value
      End Set
    End Property

    ''' <summary>Ascissa che limita il riempimento dalla parte del terreno.</summary>
    Public Property X As Double
      Get
        Return m_x
      End Get
      Set(ByVal value As Double)
        m_x = value
      End Set
    End Property

    ''' <summary>Parametri del riempimento (il bordo non conta).</summary>
    Public Property Materiale As DatiStrato
      Get
        Return m_ds
      End Get
      Set(ByVal value As DatiStrato)
        m_ds = If(value, New DatiStrato())
      End Set
    End Property

    ''' <summary>Vero se x cade nel riempimento.</summary>
    Public Function Contiene(ByVal x As Double) As Boolean
      Return m_att AndAlso x < m_x
    End Function

    Public Function SostituisciGd(ByVal v As Double, ByVal x As Double) As Double
      Return If(Contiene(x), m_ds.Gd, v)
    End Function

    Public Function SostituisciGt(ByVal v As Double, ByVal x As Double) As Double
      Return If(Contiene(x), m_ds.Gt, v)
    End Function

    Public Function SostituisciCoe(ByVal v As Double, ByVal x As Double) As Double
      Return If(Contiene(x), m_ds.Coe, v)
    End Function

    Public Function SostituisciAdMurTer(ByVal v As Double, ByVal x As Double) As Double
      Return If(Contiene(x), m_ds.AdMurTer, v)
    End Function

    Public Function SostituisciAdTerTer(ByVal v As Double, ByVal x As Double) As Double
      Return If(Contiene(x), m_ds.AdTerTer, v)
    End Function

    ''' <summary>Angolo d'attrito (radianti); il segno di v (negativo per la spinta passiva) è mantenuto.</summary>
    Public Function SostituisciFiRadianti(ByVal v As Double, ByVal x As Double) As Double
      If Not Contiene(x) Then Return v
      Return If(v < 0.0, -m_ds.FiRadianti(), m_ds.FiRadianti())
    End Function

    Public Function SostituisciDeltaMurTerRadianti(ByVal v As Double, ByVal x As Double) As Double
      If Not Contiene(x) Then Return v
      Return If(v < 0.0, -m_ds.DeltaMurTerRadianti(), m_ds.DeltaMurTerRadianti())
    End Function

    Public Function SostituisciDeltaTerTerRadianti(ByVal v As Double, ByVal x As Double) As Double
      If Not Contiene(x) Then Return v
      Return If(v < 0.0, -m_ds.DeltaTerTerRadianti(), m_ds.DeltaTerTerRadianti())
    End Function

    Friend Function ARiposo() As DatiRiempimento
      Dim c As New DatiRiempimento(m_x, m_ds.ARiposo())
      c.m_att = m_att
      Return c
    End Function
  End Class

  ''' <summary>
  ''' Azioni: sisma (coefficienti Kh e Kv) e coefficienti parziali dei pesi del terreno e
  ''' dell'acqua, per il cuneo e per le mensole.
  ''' </summary>
  Public NotInheritable Class DatiAzioni
    Public Property SismaAttivo As Boolean = False
    Public Property SismaKh As Double = 0.0
    Public Property SismaKv As Double = 0.0
    Public Property CoefficienteTerrenoCuneoStatico As Double = 1.0
    Public Property CoefficienteTerrenoCuneoSismico As Double = 1.0
    Public Property CoefficienteFaldaCuneoStatico As Double = 1.0
    Public Property CoefficienteFaldaCuneoSismico As Double = 1.0
    Public Property CoefficienteTerrenoMensolaStatico As Double = 1.0
    Public Property CoefficienteFaldaMensolaStatico As Double = 1.0
  End Class

  ''' <summary>Carico concentrato (forza per unità di profondità) applicato nel punto Punto.</summary>
  Public NotInheritable Class DatiCaricoConcentrato
    Public Sub New()
      Me.New(G2dPunto.Zero, G2dVettore.Zero)
    End Sub

    Public Sub New(ByVal p As G2dPunto, ByVal f As G2dVettore)
      Punto = p
      Forza = f
    End Sub

    Public Property Punto As G2dPunto
    Public Property Forza As G2dVettore
    Public Property CoefficienteCuneoStatico As Double = 1.0
    Public Property CoefficienteCuneoSismico As Double = 1.0
    Public Property CoefficienteMensolaStatico As Double = 1.0
    Public Property CoefficienteMensolaSismico As Double = 1.0
  End Class

  ''' <summary>
  ''' Carico distribuito tra P0 e P1 con intensità (forza per unità di lunghezza e di profondità)
  ''' variabile linearmente da Q0 a Q1.
  ''' </summary>
  Public NotInheritable Class DatiCaricoDistribuito
    Public Sub New()
      Me.New(G2dPunto.Zero, G2dPunto.Zero, G2dVettore.Zero, G2dVettore.Zero)
    End Sub

    Public Sub New(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal q0 As G2dVettore, ByVal q1 As G2dVettore)
      Me.P0 = p0
      Me.P1 = p1
      Me.Q0 = q0
      Me.Q1 = q1
    End Sub

    Public Property P0 As G2dPunto
    Public Property P1 As G2dPunto
    Public Property Q0 As G2dVettore
    Public Property Q1 As G2dVettore
    ''' <summary>Numero dei tratti in cui il carico è diviso nei carichi equivalenti.</summary>
    Public Property NumeroSuddivisioni As Integer = 20
    Public Property CoefficienteCuneoStatico As Double = 1.0
    Public Property CoefficienteCuneoSismico As Double = 1.0
    Public Property CoefficienteMensolaStatico As Double = 1.0
    Public Property CoefficienteMensolaSismico As Double = 1.0

    ''' <summary>
    ''' Carichi concentrati equivalenti: uno per tratto, nel punto medio, pari all'intensità
    ''' media del tratto per la sua lunghezza.
    ''' </summary>
    Public Function CarichiEquivalenti() As G2dVettApp()
      Dim n As Integer = Math.Max(1, NumeroSuddivisioni)
      Dim l As Double = G2d.DistanzaPuntoPunto(P0, P1)
      Dim r(n - 1) As G2dVettApp
      For i As Integer = 0 To n - 1
        Dim t As Double = (i + 0.5) / n
        Dim q As G2dVettore = Q0 * (1.0 - t) + Q1 * t
        r(i) = New G2dVettApp(G2d.PuntoSuSegmento(P0, P1, t), q * (l / n))
      Next
      Return r
    End Function
  End Class

  ''' <summary>
  ''' Tipo di spinta e cuneo di tentativo: la superficie di scivolamento in uno strato con
  ''' angolo d'attrito φ è inclinata sull'orizzontale di 45° + φ/2 (attiva) o 45° − φ/2 (passiva)
  ''' più la deviazione Angolo, entro 0,5° e 89,5°.
  ''' </summary>
  Public NotInheritable Class OpzioniSpinta
    Private m_ts As TipoSpinta
    Private m_ang As Double

    Public Sub New(ByVal ts As TipoSpinta, ByVal angolo As Double)
      m_ts = ts
      m_ang = angolo
    End Sub

    Public ReadOnly Property Spinta As TipoSpinta
      Get
        Return m_ts
      End Get
    End Property

    ''' <summary>Deviazione (gradi) dall'inclinazione di Rankine.</summary>
    Public ReadOnly Property Angolo As Double
      Get
        Return m_ang
      End Get
    End Property

    ''' <summary>Inclinazione (gradi) della superficie in uno strato con angolo d'attrito fi (gradi).</summary>
    Public Function InclinazioneSuperficie(ByVal fi As Double) As Double
      Dim a As Double
      If m_ts = TipoSpinta.Passiva Then
        a = 45.0 - fi / 2.0 + m_ang
      Else
        a = 45.0 + fi / 2.0 + m_ang
      End If
      Return Math.Min(89.5, Math.Max(0.5, a))
    End Function

    ''' <summary>Versore della superficie di scivolamento, verso le x e le y crescenti.</summary>
    Public Function VersoreSuperficie(ByVal fi As Double) As G2dVettore
      Dim a As Double = InclinazioneSuperficie(fi) * Math.PI / 180.0
      Return New G2dVettore(Math.Cos(a), Math.Sin(a))
    End Function
  End Class

#End Region

#Region " Parti delle classi annidate "

  Partial Public NotInheritable Class DatiProfili
    Private m_prmor_ist As List(Of Integer)
    Private m_prmco_ist As List(Of Integer)

    ''' <summary>
    ''' Profili del muro (dalla testa fino al punto pc_mur del tratto ic_mur) e del terreno
    ''' (dalla testa del muro), originali e di calcolo (con i tratti di terreno verticali sopra le
    ''' estremità delle mensole), divisi per strati e con il materiale di ogni tratto.
    ''' </summary>
    Friend Sub New(ByVal prf_mur As G2dPolilinea, ByVal pc_mur As G2dPunto, ByVal ic_mur As Integer,
                   ByVal prf_ter As G2dPolilinea,
                   ByVal str_ds As List(Of DatiStrato), ByVal str_dr As DatiRiempimento,
                   ByVal osp As OpzioniSpinta, ByVal prec As Double)
      m_angmen = 30.0
      m_prmor_pol = New G2dPolilinea()
      m_prmor_mat = New List(Of MaterialeContatto)()
      m_prtor_pol = New G2dPolilinea()
      m_prmco_pol = New G2dPolilinea()
      m_prmco_mat = New List(Of MaterialeContatto)()
      m_prtco_pol = New G2dPolilinea()
      m_prmor_ist = New List(Of Integer)()
      m_prmco_ist = New List(Of Integer)()
      If prf_mur Is Nothing OrElse prf_mur.NumVertici < 1 OrElse ic_mur < 0 OrElse ic_mur > prf_mur.NumVertici - 1 Then Return

      ' muro fino al punto di calcolo
      For iv As Integer = 0 To ic_mur
        m_prmor_pol.Aggiungi(prf_mur(iv))
      Next
      If G2d.DistanzaPuntoPunto2(pc_mur, prf_mur(ic_mur)) > prec * prec Then m_prmor_pol.Aggiungi(pc_mur)
      For iv As Integer = 0 To m_prmor_pol.NumVertici - 2
        m_prmor_mat.Add(MaterialeContatto.Muro)
      Next
      If m_prmor_pol.NumVertici < 2 Then
        m_prmco_pol = m_prmor_pol
        m_prmco_mat = m_prmor_mat
        m_prmco_ist = m_prmor_ist
        Return
      End If

      ' terreno dalla testa del muro: retta verticale per la testa
      Dim pi As G2dPunto = G2dPunto.Zero
      Dim ii As Integer = -2
      If prf_ter IsNot Nothing AndAlso prf_ter.NumVertici > 0 Then
        For k As Integer = 0 To prf_ter.NumVertici - 2
          Dim q As G2dPunto = G2dPunto.Zero
          If G2d.IntersecaSegmentoRetta(prf_ter(k), prf_ter(k + 1), m_prmor_pol(0), G2dVettore.VersoreJy, q, prec) > 0 Then
            ii = k
            pi = q
            Exit For
          End If
        Next
        If ii = -2 AndAlso prf_ter(0).x >= m_prmor_pol(0).x - prec Then ii = -1
      End If
      DefinisciProfiloTerrenoOriginaleDaIntersezione(If(prf_ter, New G2dPolilinea()), pi, ii, prec)

      ' profili di calcolo
      DefinisciProfiliDiCalcolo(prec)

      ' strati e materiali
      If Not SuddividiProfiloMuroPerStrati(m_prmor_pol, m_prmor_mat, m_prmor_ist, str_ds, prec) Then RiempiStrati(m_prmor_ist, m_prmor_pol)
      ControllaProfiloMuro(m_prmor_pol, m_prmor_mat, m_prmor_ist, str_ds, osp, prec)
      If m_prmco_pol Is m_prmor_pol Then
        m_prmco_ist = m_prmor_ist
      Else
        If Not SuddividiProfiloMuroPerStrati(m_prmco_pol, m_prmco_mat, m_prmco_ist, str_ds, prec) Then RiempiStrati(m_prmco_ist, m_prmco_pol)
        ControllaProfiloMuro(m_prmco_pol, m_prmco_mat, m_prmco_ist, str_ds, osp, prec)
      End If
      SuddividiTerrenoPerRiempimento(m_prtco_pol, str_dr, prec)
    End Sub

    ' Senza strati ogni tratto è dello strato 0.
    Private Shared Sub RiempiStrati(ByVal ist As List(Of Integer), ByVal pol As G2dPolilinea)
      ist.Clear()
      For iv As Integer = 0 To pol.NumVertici - 2
        ist.Add(0)
      Next
    End Sub

    ''' <summary>Profilo originale del muro, dalla testa al punto di calcolo.</summary>
    Public ReadOnly Property ProfiloMuro As G2dPolilinea
      Get
        Return m_prmor_pol
      End Get
    End Property

    Public ReadOnly Property ProfiloTerreno As G2dPolilinea
      Get
        Return m_prtor_pol
      End Get
    End Property

    Public ReadOnly Property ProfiloMuroCalcolo As G2dPolilinea
      Get
        Return m_prmco_pol
      End Get
    End Property

    Public ReadOnly Property ProfiloTerrenoCalcolo As G2dPolilinea
      Get
        Return m_prtco_pol
      End Get
    End Property

    Public ReadOnly Property MaterialeProfiloMuro(ByVal i As Integer) As MaterialeContatto
      Get
        Return m_prmor_mat(i)
      End Get
    End Property

    Public ReadOnly Property MaterialeProfiloMuroCalcolo(ByVal i As Integer) As MaterialeContatto
      Get
        Return m_prmco_mat(i)
      End Get
    End Property

    Public ReadOnly Property StratoProfiloMuroCalcolo(ByVal i As Integer) As Integer
      Get
        Return m_prmco_ist(i)
      End Get
    End Property

    ''' <summary>Aggiunge p in fondo al profilo del terreno di calcolo (punto sul prolungamento oltre l'ultimo vertice).</summary>
    Friend Sub AggiungiPuntoAProfiloTerrenoCalcolo(ByVal p As G2dPunto)
      m_prtco_pol.Aggiungi(p)
    End Sub
  End Class

  Partial Public NotInheritable Class DatiForzePressioni
    ''' <summary>
    ''' Pressioni dalle risultanti: lqy sono le quote (decrescenti) e lfo le risultanti dalla
    ''' testa a ogni quota. La pressione media di ogni intervallo è la differenza delle risultanti
    ''' divisa per l'altezza e per la profondità; nei punti si interpola linearmente tra le medie
    ''' (poste a metà intervallo), estrapolando agli estremi. Gli intervalli di altezza nulla non
    ''' contano.
    ''' </summary>
    Private Sub CalcolaPressioni(ByVal lqy As List(Of Double), ByVal lfo As List(Of G2dVettore), ByVal prof As Double)
      Dim n As Integer = Math.Min(lqy.Count, lfo.Count)
      ReDim m_lqy(n - 1)
      ReDim m_lfo(n - 1)
      ReDim m_lpr(n - 1)
      For i As Integer = 0 To n - 1
        m_lqy(i) = lqy(i)
        m_lfo(i) = lfo(i)
        m_lpr(i) = G2dVettore.Zero
      Next
      If prof <= 0.0 Then prof = 1.0
      Dim zm As New List(Of Double)
      Dim pm As New List(Of G2dVettore)
      For k As Integer = 0 To n - 2
        Dim dz As Double = lqy(k) - lqy(k + 1)
        If Math.Abs(dz) <= 0.000000001 Then Continue For
        zm.Add(0.5 * (lqy(k) + lqy(k + 1)))
        pm.Add((lfo(k + 1) - lfo(k)) / (dz * prof))
      Next
      If zm.Count = 0 Then Return
      For i As Integer = 0 To n - 1
        m_lpr(i) = Interpola(zm, pm, lqy(i))
      Next
    End Sub

    ' Interpolazione lineare di pm (valori alle quote zm) alla quota z, con estrapolazione.
    Private Shared Function Interpola(ByVal zm As List(Of Double), ByVal pm As List(Of G2dVettore), ByVal z As Double) As G2dVettore
      If zm.Count = 1 Then Return pm(0)
      Dim j As Integer = 0
      ' intervallo [j, j+1] da usare: quello che contiene z o quello estremo più vicino
      Dim best As Double = Double.MaxValue
      For k As Integer = 0 To zm.Count - 2
        Dim a As Double = Math.Min(zm(k), zm(k + 1))
        Dim b As Double = Math.Max(zm(k), zm(k + 1))
        Dim d As Double = If(z < a, a - z, If(z > b, z - b, 0.0))
        If d < best Then
          best = d
          j = k
        End If
      Next
      Dim dzj As Double = zm(j + 1) - zm(j)
      If Math.Abs(dzj) <= 0.000000001 Then Return pm(j)
      Dim t As Double = (z - zm(j)) / dzj
      Return pm(j) * (1.0 - t) + pm(j + 1) * t
    End Function
  End Class

#End Region

End Class

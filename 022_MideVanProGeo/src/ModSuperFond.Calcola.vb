Imports System.Drawing
Imports System.Xml

''' <summary>
''' Fondazione superficiale nastriforme: per ogni condizione di carico verifica la capacità
''' portante (drenata e non drenata, con l'area ridotta di Meyerhof) e lo scorrimento sul piano di
''' posa, secondo la norma scelta nei dati.
''' </summary>
Partial Public NotInheritable Class ModSuperFond

  ''' <summary>Norma con cui si eseguono le verifiche.</summary>
  <Serializable()> Public Enum ModMetodo
    ''' <summary>Valori limite senza coefficienti di sicurezza.</summary>
    ValoriLimite = 0
    DMLLPP13mar88 = 1
    En1997p1 = 2
    NTC08 = 3
  End Enum

  Private m_o As ModSuperFondOpzioni

  Public Sub New()
    MyBase.New()
    m_d = New ModSuperFondDati
    m_o = New ModSuperFondOpzioni
    m_r = New ModSuperFondRisultati(m_d, m_o)
  End Sub

  Public ReadOnly Property Dati() As ModSuperFondDati
    Get
      Return m_d
    End Get
  End Property
  Public ReadOnly Property Opzioni() As ModSuperFondOpzioni
    Get
      Return m_o
    End Get
  End Property
  Public ReadOnly Property Risultati() As ModSuperFondRisultati
    Get
      Return m_r
    End Get
  End Property

  Protected Overrides ReadOnly Property DatiModello() As ModDati
    Get
      Return m_d
    End Get
  End Property
  Protected Overrides ReadOnly Property OpzioniModello() As ModOpzioni
    Get
      Return m_o
    End Get
  End Property

#Region "Calcolo"

  ''' <summary>
  ''' Esegue le verifiche di tutte le condizioni di carico; falso, senza risultati validi, se i
  ''' dati non sono adatti.
  ''' </summary>
  Public Overrides Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
    m_r.Validi = False
    If Not m_d.ControllaDati(eer) Then Return False
    m_r.Imposta(m_d.CndNumero)
    For ite As Integer = 0 To m_d.CndNumero - 1
      CalcolaAzioni(ite)
      If m_r(ite).RdEse Then
        CalcolaQlimDren(ite)
        CalcolaScorrimento(ite, True)
      End If
      If m_r(ite).RndEse Then
        CalcolaQlimNonDren(ite)
        CalcolaScorrimento(ite, False)
      End If
    Next
    m_r.Validi = True
    Return True
  End Function

  ''' <summary>
  ''' Riporta le azioni della condizione al centro del piano di posa (con il peso proprio),
  ''' calcola la base ridotta di Meyerhof e le pressioni agli spigoli (compressioni negative).
  ''' </summary>
  Private Sub CalcolaAzioni(ByVal ite As Integer)
    Dim f As ModSuperFondDati.DatiFondazione = m_d.Fondazione
    Dim r As ModSuperFond.RisVerifiche = m_r(ite)
    Dim n, h, m, e, b, a As Double

    r.RqL = f.Lunghezza
    r.RqD = Math.Max(m_d.Terreno.Z0 - f.Z0Sot, 0.0)
    n = m_d.CndN(ite) + f.Peso
    h = m_d.CndH(ite)
    m = m_d.CndM(ite) + h * (f.Z0 - f.Z0Sot)
    r.RdN = n : r.RdH = h : r.RdM = m
    r.RndN = n : r.RndH = h : r.RndM = m
    r.RdEse = m_o.VerificheDrenate
    r.RndEse = m_o.VerificheNonDrenate

    'base ridotta: la risultante cade nel suo centro
    b = f.BaseSot
    e = 0.0
    If n > 0.0 Then e = m / n
    r.RdqBrid = Math.Max(b - 2.0 * Math.Abs(e), 0.0)
    r.RndqBrid = r.RdqBrid
    If e >= 0.0 Then
      r.RdqBrP0 = New G2dPunto(f.XMaxSot - r.RdqBrid, f.Z0Sot)
      r.RdqBrP1 = f.PuntoInferioreDestroSot
    Else
      r.RdqBrP0 = f.PuntoInferioreSinistroSot
      r.RdqBrP1 = New G2dPunto(f.XMinSot + r.RdqBrid, f.Z0Sot)
    End If
    r.RdqZ1P = G2d.PuntoMedio(r.RdqBrP0, r.RdqBrP1, 0.5)

    'pressioni agli spigoli del piano di posa, senza trazioni
    a = b * f.Lunghezza
    If n <= 0.0 Then
      r.RdqS0 = 0.0 : r.RdqS1 = 0.0
    ElseIf Math.Abs(e) <= b / 6.0 Then
      r.RdqS0 = -n / a * (1.0 - 6.0 * e / b)
      r.RdqS1 = -n / a * (1.0 + 6.0 * e / b)
    ElseIf e > 0.0 Then
      r.RdqS0 = 0.0
      r.RdqS1 = -2.0 * n / (3.0 * (0.5 * b - e) * f.Lunghezza)
    Else
      r.RdqS0 = -2.0 * n / (3.0 * (0.5 * b + e) * f.Lunghezza)
      r.RdqS1 = 0.0
    End If
    r.RdqS0p = f.PuntoInferioreSinistroSot
    r.RdqS1p = f.PuntoInferioreDestroSot
    r.RndqS0 = r.RdqS0 : r.RndqS1 = r.RdqS1
    r.RndqS0p = r.RdqS0p : r.RndqS1p = r.RdqS1p

    'fianco della fondazione che si oppone all'azione orizzontale
    r.RvXl = If(h >= 0.0, f.XMaxFon, f.XMinFon)
    r.RvZl0 = Math.Min(m_d.Terreno.Z0, f.Z0)
    r.RvZl1 = f.Z0Sot
  End Sub

  ''' <summary>
  ''' Capacità portante in condizioni non drenate: qlim = (2 + pi) cu sc dc ic bc gc + q, con i
  ''' fattori di forma, profondità e inclinazione di Vesic sulla base ridotta.
  ''' </summary>
  Private Sub CalcolaQlimNonDren(ByVal ite As Integer)
    Dim r As ModSuperFond.RisVerifiche = m_r(ite)
    Dim cu, nc, sc, dc, ic, bc, gc, q, qlim As Double
    Dim b As Double = r.RndqBrid
    Dim l As Double = r.RqL

    Select Case m_d.Metodo
      Case ModMetodo.En1997p1
        cu = m_d.DatiEC7.Cud(m_d.Terreno.Cu)
      Case ModMetodo.NTC08
        cu = m_d.DatiNTC08.Cud(m_d.Terreno.Cu)
      Case Else
        cu = m_d.Terreno.Cu
    End Select
    r.RndqCu = cu
    q = m_d.Terreno.TensSigma1v0(m_d.Fondazione.Z0Sot, 1.0, 1.0)
    If m_d.Terreno.FaldaAttiva AndAlso m_d.Terreno.FaldaQuota > m_d.Fondazione.Z0Sot Then
      'in condizioni non drenate il sovraccarico è totale
      q += m_d.Terreno.FaldaGw * (Math.Min(m_d.Terreno.FaldaQuota, m_d.Terreno.Z0) - m_d.Fondazione.Z0Sot)
    End If
    nc = 2.0 + Math.PI
    sc = 1.0
    dc = 1.0
    ic = 1.0
    If b > 0.0 Then
      sc = 1.0 + 0.2 * b / l
      dc = 1.0 + 0.4 * Math.Min(r.RqD / b, 1.0)
      If cu > 0.0 Then ic = Math.Max(1.0 - 2.0 * Math.Abs(r.RndH) / (b * l * cu * nc), 0.0)
    End If
    bc = 1.0 - 2.0 * m_d.Fondazione.Inclinazione * Math.PI / 180.0 / nc
    gc = 1.0 - 2.0 * m_d.Terreno.Inclinazione * Math.PI / 180.0 / nc
    qlim = cu * nc * sc * dc * ic * bc * gc + q
    r.RndqQlim = qlim
    If b > 0.0 Then
      r.RndqQapp = Math.Abs(r.RndN) / (b * l)
    Else
      r.RndqQapp = Double.PositiveInfinity
    End If
    Select Case m_d.Metodo
      Case ModMetodo.DMLLPP13mar88
        r.RndqQamm = q + (qlim - q) / m_d.DatiDM88.FsQAmm
      Case ModMetodo.En1997p1
        r.RndqQamm = q + (qlim - q) / m_d.DatiEC7.GammaRv
      Case ModMetodo.NTC08
        r.RndqQamm = q + (qlim - q) / m_d.DatiNTC08.FsResCPo
      Case Else
        r.RndqQamm = qlim
    End Select
    r.RndqOk = Not (r.RndqQapp > r.RndqQamm)
  End Sub

  ''' <summary>
  ''' Scorrimento sul piano di posa: resistenza di base (attrito con l'angolo di progetto in
  ''' condizioni drenate, resistenza non drenata sull'area ridotta altrimenti) ed eventuale
  ''' resistenza passiva sul fianco, divise per il coefficiente della norma.
  ''' </summary>
  Private Sub CalcolaScorrimento(ByVal ite As Integer, ByVal drenato As Boolean)
    Dim r As ModSuperFond.RisVerifiche = m_r(ite)
    Dim fs As Double
    Dim vb, vl, d, sv As Double
    Select Case m_d.Metodo
      Case ModMetodo.DMLLPP13mar88
        fs = m_d.DatiDM88.FsScorrimento
      Case ModMetodo.En1997p1
        fs = m_d.DatiEC7.GammaRh
      Case ModMetodo.NTC08
        fs = m_d.DatiNTC08.FsResSco
      Case Else
        fs = 1.0
    End Select
    d = Math.Max(r.RvZl0 - r.RvZl1, 0.0)
    sv = m_d.Terreno.TensSigma1v0(r.RvZl1, 1.0, 1.0)
    If drenato Then
      Dim fi As Double = If(r.RdqFi > 0.0, r.RdqFi, m_d.Terreno.Fi)
      Dim tf As Double = Math.Tan(fi * Math.PI / 180.0)
      vb = Math.Abs(r.RdN) * tf
      vl = 0.0
      If m_o.ResistenzaLaterale AndAlso d > 0.0 Then
        Dim kp As Double = Math.Pow(Math.Tan(Math.PI / 4.0 + 0.5 * fi * Math.PI / 180.0), 2)
        vl = 0.5 * kp * sv * d * r.RqL
      End If
      r.RdvVbamm = vb / fs
      r.RdvVlamm = vl / fs
      r.RdvOk = Not (Math.Abs(r.RdH) > r.RdvVbamm + r.RdvVlamm)
    Else
      vb = r.RndqCu * r.RndqBrid * r.RqL
      vl = 0.0
      If m_o.ResistenzaLaterale AndAlso d > 0.0 Then vl = (0.5 * sv + 2.0 * r.RndqCu) * d * r.RqL
      r.RndvVbamm = vb / fs
      r.RndvVlamm = vl / fs
      r.RndvOk = Not (Math.Abs(r.RndH) > r.RndvVbamm + r.RndvVlamm)
    End If
  End Sub

#End Region

#Region "Disegno"

  ''' <summary>
  ''' Disegna la fondazione con il piano campagna, i diagrammi delle pressioni e i testi dei
  ''' risultati della condizione scelta nelle indicazioni (o della peggiore).
  ''' </summary>
  Public Sub Disegna(ByVal dis As ICadDisegno, ByVal ind As ModSuperFondIndicazioniDisegno)
    Dim f As ModSuperFondDati.DatiFondazione = m_d.Fondazione
    Dim ite As Integer
    Dim pol As G2dPoligono

    dis.SvuotaLivelloAttivo()
    If Not dis.Stili.ContieneStileTratto("Predefinito") Then dis.Stili.AggiungiStileTratto("Predefinito", 0.25F, False)
    If Not dis.Stili.ContieneStileTratto("Nascosto") Then dis.Stili.AggiungiStileTratto("Nascosto", 0.0F, False)
    If Not dis.Stili.ContieneStileRetino("Nascosto") Then dis.Stili.AggiungiStileRetino("Nascosto", False)
    If Not dis.Stili.ContieneStileRetino("Pressioni") Then dis.Stili.AggiungiStileRetino("Pressioni", False)
    m_sre_pre = dis.Stili.IndiceDi(CadStile.TipologiaStile.Retino, "Pressioni")
    m_squ_pre = dis.Stili.IndiceDi(CadStile.TipologiaStile.Quota, "Pressioni")
    If m_squ_pre < 0 Then
      dis.Stili.AggiungiStileQuota("Pressioni", 2.5F, "Arial", False)
      m_squ_pre = dis.Stili.IndiceDi(CadStile.TipologiaStile.Quota, "Pressioni")
    End If
    If Not dis.Stili.ContieneStileTesto("Risultati0") Then dis.Stili.AggiungiStileTesto("Risultati0", 3.0F, "Arial", False)
    m_ste_ri0 = dis.Stili.IndiceDi(CadStile.TipologiaStile.Testo, "Risultati0")
    If Not dis.Stili.ContieneStileTesto("Risultati1") Then dis.Stili.AggiungiStileTesto("Risultati1", 2.5F, "Arial", False)
    m_ste_ri1 = dis.Stili.IndiceDi(CadStile.TipologiaStile.Testo, "Risultati1")
    If Not dis.Stili.ContieneStileTesto("Risultati2") Then dis.Stili.AggiungiStileTesto("Risultati2", 2.0F, "Arial", False)
    m_ste_ri2 = dis.Stili.IndiceDi(CadStile.TipologiaStile.Testo, "Risultati2")

    'fondazione, sottofondo e piano campagna
    dis.Stili.AttivaStileTratto("Predefinito")
    pol = New G2dPoligono(4)
    pol.set_Vertice(0, New G2dPunto(f.XMinFon, f.Z0))
    pol.set_Vertice(1, New G2dPunto(f.XMaxFon, f.Z0))
    pol.set_Vertice(2, New G2dPunto(f.XMaxFon, f.Z0 - f.Altezza))
    pol.set_Vertice(3, New G2dPunto(f.XMinFon, f.Z0 - f.Altezza))
    dis.AggiungiPoligono(pol, String.Empty, Color.Gray)
    If f.SottofondoAltezza > 0.0 Then
      pol = New G2dPoligono(4)
      pol.set_Vertice(0, New G2dPunto(f.XMinSot, f.Z0 - f.Altezza))
      pol.set_Vertice(1, New G2dPunto(f.XMaxSot, f.Z0 - f.Altezza))
      pol.set_Vertice(2, f.PuntoInferioreDestroSot)
      pol.set_Vertice(3, f.PuntoInferioreSinistroSot)
      dis.AggiungiPoligono(pol, String.Empty, Color.LightGray)
    End If
    dis.AggiungiSegmento(New G2dPunto(f.XMinSot - f.BaseSot, m_d.Terreno.Z0), New G2dPunto(f.XMaxSot + f.BaseSot, m_d.Terreno.Z0), String.Empty, Color.SaddleBrown)

    If Not m_r.Validi OrElse m_r.VerNumero <= 0 Then Return
    If ind.CercaSituazionePeggiore OrElse ind.IndiceCondizione < 0 OrElse ind.IndiceCondizione >= m_r.VerNumero Then
      ite = m_r.CondizionePeggiore
    Else
      ite = ind.IndiceCondizione
    End If
    If ite < 0 Then Return
    DisegnaPressioni(dis, ind, ite)
    DisegnaTesti(dis, ind, ite)
  End Sub

#End Region

#Region "Copia e XML"

  Public Overrides Function Clone() As ModModello
    Dim c As New ModSuperFond
    c.Descrizione = Me.Descrizione
    c.m_d = CType(m_d.Clone, ModSuperFondDati)
    c.m_o = CType(m_o.Clone, ModSuperFondOpzioni)
    c.m_r = CType(m_r.Clone, ModSuperFondRisultati)
    c.m_r.Dati = c.m_d
    c.m_r.Opzioni = c.m_o
    Return c
  End Function

  Protected Overrides Sub ConvertiContenutoInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    MyBase.ConvertiContenutoInXml(wrt, ns_uri)
    m_r.ConvertiInXml(wrt, ns_uri)
  End Sub

  Protected Overrides Sub ConvertiContenutoDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String, ByVal dpt As Integer)
    MyBase.ConvertiContenutoDaXml(rdr, ns_uri, dpt)
    If XmlProssimoElemento(rdr, dpt) Then m_r.ConvertiDaXml(rdr, ns_uri)
  End Sub

#End Region

  ''' <summary>
  ''' Risultati delle verifiche di una condizione di carico: azioni al piano di posa (Rd drenate,
  ''' Rnd non drenate), base ridotta, fattori e pressioni della capacità portante (Rdq, Rndq),
  ''' resistenze allo scorrimento (Rdv, Rndv) e fianco resistente (Rv).
  ''' </summary>
  <Serializable()> _
  Public NotInheritable Class RisVerifiche
    Implements ICloneable, IXmlConvertibile

    Public RqL, RqD As Double
    Public RdEse As Boolean
    Public RdN, RdH, RdM As Double
    Public RdqFi, RdqCoe, RdqBrid As Double
    Public RdqBrP0, RdqBrP1, RdqZ1P As G2dPunto
    Public RdqZ1H, RdqG1, RdqQ1, RdqIrS1v0, RdqIr, RdqIrCrit As Double
    Public RdqNq, RdqNc, RdqNg As Double
    Public RdqSq, RdqSc, RdqSg, RdqDq, RdqDc As Double
    Public RdqIq, RdqIc, RdqIg, RdqBq, RdqBc, RdqBg, RdqGq, RdqGc, RdqGg As Double
    Public RdqPsiq, RdqPsic, RdqPsig, RdqHq, RdqHc, RdqHg As Double
    Public RdqQLimg, RdqQLimc, RdqQLimq, RdqQapp, RdqQamm As Double
    Public RdqOk As Boolean
    Public RdqS0, RdqS1 As Double
    Public RdqS0p, RdqS1p As G2dPunto
    Public RdvVbamm, RdvVlamm As Double
    Public RdvOk As Boolean
    Public RndEse As Boolean
    Public RndN, RndH, RndM As Double
    Public RndqCu, RndqBrid, RndqQlim, RndqQapp, RndqQamm As Double
    Public RndqOk As Boolean
    Public RndqS0, RndqS1 As Double
    Public RndqS0p, RndqS1p As G2dPunto
    Public RndvVbamm, RndvVlamm As Double
    Public RndvOk As Boolean
    Public RvXl, RvZl0, RvZl1 As Double

    Public Function Clone() As RisVerifiche
      Return CType(Me.MemberwiseClone, RisVerifiche)
    End Function

    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
      Return Me.Clone
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      Return XmlCampi.UgualiXml(Me, TryCast(obj, IXmlConvertibile))
    End Function

    Public Overrides Function GetHashCode() As Integer
      Return RdN.GetHashCode
    End Function

    Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
      XmlCampi.Scrivi(wrt, ns_uri, "RisVerifiche", Me)
    End Sub

    Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
      XmlCampi.Leggi(rdr, "RisVerifiche", Me)
    End Sub

  End Class

End Class

''' <summary>
''' Definizioni e formule geotecniche di uso comune: tipologie (terreni, pali, metodi di calcolo,
''' correlazioni delle prove in sito), lettura delle prove e del sondaggio alle quote, fattori di
''' capacità portante delle fondazioni superficiali, coefficienti di spinta, liquefazione e
''' micropali di Bustamante e Doix. Unità: lunghezze in m, tensioni in kPa, angoli in gradi.
''' </summary>
Public Module Geo

  ''' <summary>Pressione atmosferica di riferimento [kPa], usata nelle normalizzazioni.</summary>
  Public Const PressioneAtmosferica As Double = 101.325

#Region "Tipologie"

  ''' <summary>Tipo di materiale di uno strato.</summary>
  <Serializable()> Public Enum TipoTerreno
    Terreno = 1
    Roccia = 2
    ''' <summary>Strato di terreno sciolto (nome usato da IS Plinti).</summary>
    Coesivo = Terreno
  End Enum

  ''' <summary>Modalità esecutiva del palo.</summary>
  <Serializable()> Public Enum ModEsecPalo
    Infisso
    Trivellato
    ElicaContinua
    Micropalo
    Avvitato
  End Enum

  ''' <summary>Materiale a contatto con il terreno lungo il fusto del palo.</summary>
  <Serializable()> Public Enum TipoMatAttrito
    Terreno
    Acciaio
    ClsInOpera
    ClsPrefabbricato
    ClsMaltaIGU
    ClsMaltaIRS
    Legno
    SpiraViteAcciaio
  End Enum

  ''' <summary>Indicazione di un metodo di calcolo per il caso in esame.</summary>
  <Serializable()> Public Enum MCalIndicazione
    NonIndicato
    Cautela
    Indicato
  End Enum

  ''' <summary>
  ''' Origine del numero di curve di calcolo delle portate: una sola curva, le coppie coesione
  ''' efficace-angolo di resistenza al taglio, la resistenza non drenata, le prove SPT, le prove
  ''' CPT (una curva per prova definita), la resistenza a compressione monoassiale.
  ''' </summary>
  Public Enum MCalPalo
    CurvaUnica = 0
    CoesioneAttrito = 1
    ResistenzaNonDrenata = 2
    ProvaSPT = 3
    ADDefinita = 4
    CompressioneMonoassiale = 5
  End Enum

  ''' <summary>Metodi di calcolo della portata di base.</summary>
  <Serializable()> Public Enum MCalPaloQb
    Disattiva
    Assegnato
    Vesic
    ProvaSPT
    ProvaCPT
    JamiolkowskiLancellotta
    ReeseONeill
    Berezantzev
    Coesivo
    AGI
    Roccia
    Avvitato
  End Enum

  ''' <summary>Metodi di calcolo della portata laterale.</summary>
  <Serializable()> Public Enum MCalPaloQs
    Disattiva
    Assegnato
    Generale
    Kulhavy
    Meyerhof
    DeBeer
    Reese
    ReeseONeill
    Meardi
    MetodoAlfa
    MetodoBeta
    BustamanteDoix
    AGI
    Roccia
    Avvitato
  End Enum

  ''' <summary>Metodi di calcolo della resistenza trasversale.</summary>
  <Serializable()> Public Enum MCalPaloTr
    Disattiva
    Assegnato
    Broms
    Coesivo
    BrinchHansen
  End Enum

  ''' <summary>Metodi di calcolo della costante di sottofondo orizzontale.</summary>
  <Serializable()> Public Enum MCalPaloKs
    Disattiva
    Assegnato
    Lineare
    PalmerThompson
  End Enum

  ''' <summary>Metodi di valutazione della compressibilità edometrica.</summary>
  <Serializable()> Public Enum MCalMv
    Coefficiente
    Rapporti
    Indici
  End Enum

  ''' <summary>Metodi di valutazione del coefficiente di spinta a riposo.</summary>
  <Serializable()> Public Enum MCalK0
    Assegnato
    JakyOCR
    AssegnatoOCR
  End Enum

  ''' <summary>Metodi di verifica a liquefazione.</summary>
  <Serializable()> Public Enum MCalLiquefazione
    Nessuno
    TerreniLiquefacibili
    CRRCSRIdrissBoulanger
  End Enum

  ''' <summary>Parametro geotecnico ricavato dall'interpretazione delle prove.</summary>
  <Serializable()> Public Enum Parametro
    Dr
    Fi
    Su
    Vs
  End Enum

  ''' <summary>Punta del penetrometro statico.</summary>
  <Serializable()> Public Enum CptTipoPunta
    PuntaMeccanica
    Piezocono
  End Enum

  ''' <summary>Correzione della resistenza di punta del piezocono per la pressione interstiziale.</summary>
  <Serializable()> Public Enum CptuCorrezioneQc
    Nessuno
    ''' <summary>qt = qc + (1 - a) u2, con a rapporto tra le aree della punta.</summary>
    RapportoAree
  End Enum

  ''' <summary>Punta del penetrometro dinamico SPT.</summary>
  <Serializable()> Public Enum SptTipoPunta
    Campionatore
  End Enum

  ''' <summary>Penetrometro dinamico.</summary>
  <Serializable()> Public Enum DpTipoStrumento
    EN_ISO_22476_2_2003_DPSH_B
  End Enum

  <Serializable()> Public Enum CptCorrelazioneDr
    Schmertmann78
    Lancellotta83
    Jamiolkowski85
    Baldi86
  End Enum

  <Serializable()> Public Enum CptCorrelazioneFi
    DurgunogluMitchell75
    RobertsonCampanella83
  End Enum

  <Serializable()> Public Enum CptCorrelazioneSu
    Agi77
    Baligh80
    Senneset82
    Karlsrud96
  End Enum

  <Serializable()> Public Enum CptCorrelazioneVs
    RixStokoe92
  End Enum

  <Serializable()> Public Enum SptCorrelazioneDr
    GibbsHoltz57
    Meyerhof57
    Bazaraa67
    Skempton86
    CubrinowskiIshiara98
  End Enum

  <Serializable()> Public Enum SptCorrelazioneFi
    DeMello71
    PeckHansonThornburn74
    Schmertmann75
    Mitchell78
    ShioiFukuniRbs82
    ShioiFukuniJnr82
    HatanakaUchida96
  End Enum

  <Serializable()> Public Enum SptCorrelazioneSu
    TerzaghiPeck48
    TerzaghiPeck67
    Stroud74
  End Enum

  <Serializable()> Public Enum SptCorrelazioneVs
    OthaGoto78
    YoshidaMotonori88
  End Enum

  ''' <summary>Tecnica di iniezione dei micropali (Bustamante e Doix).</summary>
  <Serializable()> Public Enum BustDoixTipoIniezione
    ''' <summary>Iniezione globale unica in pressione.</summary>
    IGU
    ''' <summary>Iniezioni ripetute e selettive ad alta pressione.</summary>
    IRS
  End Enum

  ''' <summary>Terreni delle tabelle di Bustamante e Doix.</summary>
  <Serializable()> Public Enum BustDoixTipoSuolo
    Ghiaia
    GhiaiaSabbiosa
    SabbiaGhiaiosa
    SabbiaGrossolana
    SabbiaMedia
    SabbiaFina
    SabbiaLimosa
    Limo
    Argilla
    Marna
    CalcariMarnosi
    GessoAlteratoEFratturato
    RocciaAlterataFratturata
    ''' <summary>Terreno caratterizzato dalle sole prove pressiometriche (pressione limite pl).</summary>
    PRESIOMETRICO
  End Enum

  ''' <summary>Tipo di ancoraggio delle tabelle di Bustamante e Doix.</summary>
  <Serializable()> Public Enum BustDoixTipoAncoraggio
    Tirante
    Micropalo
  End Enum

  ''' <summary>Durata dell'opera di ancoraggio (Bustamante e Doix).</summary>
  <Serializable()> Public Enum BustDoixDurata
    Provvisorio
    Permanente
  End Enum

  ''' <summary>Metodi all'equilibrio limite per la stabilità dei pendii a strisce.</summary>
  <Serializable()> Public Enum MCalPendioEquLimite
    Fellenius
    Bishop
    Spencer
  End Enum

  ''' <summary>Fattore di capacità portante Nq delle fondazioni superficiali.</summary>
  <Serializable()> Public Enum MCalFondSupFattoreNq
    Prandtl
    Terzaghi
    Meyerhof
    StaggZienkiewicz
  End Enum

  <Serializable()> Public Enum MCalFondSupFattoreNc
    Reissner
    Terzaghi
    Meyerhof
    StaggZienkiewicz
  End Enum

  <Serializable()> Public Enum MCalFondSupFattoreNg
    Terzaghi
    Meyerhof
    Vesic
    BrinchHansen
    StaggZienkiewicz
  End Enum

  <Serializable()> Public Enum MCalFondSupFattoriForma
    Nessuno
    Terzaghi
    Meyerhof
    DeBeer
  End Enum

  <Serializable()> Public Enum MCalFondSupFattoriProfondita
    Nessuno
    Meyerhof
    BrinchHansen
  End Enum

  <Serializable()> Public Enum MCalFondSupFattoriIncliCar
    Nessuno
    Meyerhof
    Vesic
  End Enum

  <Serializable()> Public Enum MCalFondSupFattoriIncliFon
    Nessuno
    BrinchHansen
    Vesic
  End Enum

  <Serializable()> Public Enum MCalFondSupFattoriIncliTer
    Nessuno
    BrinchHansen
    Vesic
  End Enum

  <Serializable()> Public Enum MCalFondSupFattoriSisma
    Nessuno
    PaolucciPecker
    MaugeriNovita
  End Enum

  ''' <summary>
  ''' Comportamento del terreno nelle verifiche geotecniche di un caso di carico (i nomi con Geo
  ''' sono quelli dei moduli ProGeo, gli altri quelli delle verifiche dei plinti).
  ''' </summary>
  <Serializable()> Public Enum Comportamento
    GeoNoVerifica = 0
    GeoDrenato = 1
    GeoNonDrenato = 2
    GeoDrenatoNonDrenato = 3
    NoVerifica = GeoNoVerifica
    Drenato = GeoDrenato
    NonDrenato = GeoNonDrenato
    DrenatoNonDrenato = GeoDrenatoNonDrenato
  End Enum

#End Region

#Region "Prove e sondaggio alle quote"

  ''' <summary>
  ''' Indici della prima e dell'ultima lettura della prova comprese tra le quote z0 (superiore) e
  ''' z1 (inferiore). Restituiscono -1 se nell'intervallo non cade alcuna lettura.
  ''' </summary>
  Public Sub IndiciDatiQuote(ByVal cpt As IGeoProvaCPT, ByVal z0 As Double, ByVal z1 As Double, ByRef i0 As Integer, ByRef i1 As Integer)
    Dim a0, a1, b0, b1 As Integer
    cpt.TrovaIntervallo(z0, a0, a1)
    cpt.TrovaIntervallo(z1, b0, b1)
    i0 = a1
    i1 = b0
    If i0 >= 0 AndAlso cpt(i0) < z1 Then i0 = -1
    If i1 >= 0 AndAlso cpt(i1) > z0 Then i1 = -1
  End Sub

  Public Sub IndiciDatiQuote(ByVal spt As IGeoProvaSPT, ByVal z0 As Double, ByVal z1 As Double, ByRef i0 As Integer, ByRef i1 As Integer)
    Dim a0, a1, b0, b1 As Integer
    spt.TrovaIntervallo(z0, a0, a1)
    spt.TrovaIntervallo(z1, b0, b1)
    i0 = a1
    i1 = b0
    If i0 >= 0 AndAlso spt(i0) < z1 Then i0 = -1
    If i1 >= 0 AndAlso spt(i1) > z0 Then i1 = -1
  End Sub

  ''' <summary>Resistenza di punta misurata alla lettura i.</summary>
  Public Function QcInd(ByVal cpt As IGeoProvaCPT, ByVal i As Integer) As Double
    Return cpt.Qc(i)
  End Function

  ''' <summary>Pressione interstiziale misurata alla base del cono (u2) alla lettura i.</summary>
  Public Function U2Ind(ByVal cpt As IGeoProvaCPT, ByVal i As Integer) As Double
    Return cpt.U2(i)
  End Function

  ''' <summary>
  ''' Numero di colpi Nspt della lettura i: somma dei colpi del secondo e del terzo tratto (il
  ''' primo è di avviamento).
  ''' </summary>
  Public Function NInd(ByVal spt As IGeoProvaSPT, ByVal i As Integer) As Double
    Return spt.N2(i) + spt.N3(i)
  End Function

  ''' <summary>
  ''' Nspt alla quota z, interpolato linearmente tra le letture che la comprendono; 0 fuori dalla
  ''' prova.
  ''' </summary>
  Public Function NQuota(ByVal spt As IGeoProvaSPT, ByVal z As Double) As Double
    Dim i0, i1 As Integer
    If Not spt.TrovaIntervallo(z, i0, i1) Then Return 0.0
    If i0 = i1 OrElse spt(i0) = spt(i1) Then Return NInd(spt, i0)
    Return NInd(spt, i0) + (NInd(spt, i1) - NInd(spt, i0)) * (z - spt(i0)) / (spt(i1) - spt(i0))
  End Function

  ''' <summary>
  ''' Resistenza di punta alla quota z, interpolata linearmente tra le letture che la
  ''' comprendono; 0 fuori dalla prova.
  ''' </summary>
  Public Function QcQuota(ByVal cpt As IGeoProvaCPT, ByVal z As Double) As Double
    Dim i0, i1 As Integer
    If Not cpt.TrovaIntervallo(z, i0, i1) Then Return 0.0
    If i0 = i1 OrElse cpt(i0) = cpt(i1) Then Return cpt.Qc(i0)
    Return cpt.Qc(i0) + (cpt.Qc(i1) - cpt.Qc(i0)) * (z - cpt(i0)) / (cpt(i1) - cpt(i0))
  End Function

  ''' <summary>Indice dello strato del sondaggio alla quota z, -1 se non ve ne sono.</summary>
  Public Function IndiceStratoQuota(ByVal so As IGeoSondaggioVerticale, ByVal z As Double) As Integer
    Dim sv, pn As Double
    Dim ist, ifa As Integer
    so.DatiQuotaZ(New MatCoordLim(z), sv, pn, ist, ifa)
    Return ist
  End Function

  ''' <summary>Terreno del sondaggio alla quota z, Nothing se non ve ne sono.</summary>
  Public Function StratoQuota(ByVal so As IGeoSondaggioVerticale, ByVal z As Double) As GeoTerreno
    Dim ist As Integer = IndiceStratoQuota(so, z)
    If ist < 0 Then Return Nothing
    Return so.StratoInd(ist)
  End Function

  ''' <summary>Profondità della quota z dal piano campagna del sondaggio (negativa sopra).</summary>
  Public Function ZApprof(ByVal so As IGeoSondaggioVerticale, ByVal z As Double) As Double
    Return so.ZCampagna() - z
  End Function

  ''' <summary>
  ''' Interseca il segmento da po a pv con i limiti degli strati e delle falde del sondaggio.
  ''' Restituisce i punti ordinati da po a pv (estremi compresi); per ciascun punto, tranne
  ''' l'ultimo che ripete i valori del precedente, Ele2 è l'indice dello strato e Ele3 quello
  ''' della falda del tratto che vi inizia (-1 se assenti).
  ''' </summary>
  Public Function IntersecaSondaggio(ByVal so As IGeoSondaggioVerticale, ByVal po As G3dPunto, ByVal pv As G3dPunto) As GenTernaStr(Of G3dPunto, Integer, Integer)()
    Dim ts As New List(Of Double)
    ts.Add(0.0)
    ts.Add(1.0)
    Dim dz As Double = pv.z - po.z
    If Math.Abs(dz) > 0.0 Then
      Dim zz As New List(Of Double)
      Dim z0, z1 As Double
      For i As Integer = 0 To so.NumeroStrati - 1
        so.ZStratoInd(i, z0, z1)
        zz.Add(z0) : zz.Add(z1)
      Next
      For i As Integer = 0 To so.NumeroFalde - 1
        so.ZFaldaInd(i, z0, z1)
        zz.Add(z0) : zz.Add(z1)
      Next
      For Each z As Double In zz
        Dim t As Double = (z - po.z) / dz
        If t > 0.0 AndAlso t < 1.0 AndAlso Not ts.Contains(t) Then ts.Add(t)
      Next
    End If
    ts.Sort()
    Dim r(ts.Count - 1) As GenTernaStr(Of G3dPunto, Integer, Integer)
    For i As Integer = 0 To ts.Count - 1
      Dim p As New G3dPunto(po.x + (pv.x - po.x) * ts(i), po.y + (pv.y - po.y) * ts(i), po.z + dz * ts(i))
      Dim ist As Integer = -1, ifa As Integer = -1
      If i < ts.Count - 1 Then
        ' Lo strato e la falda del tratto si leggono a metà del tratto stesso.
        Dim sv, pn As Double
        so.DatiQuotaZ(New MatCoordLim(po.z + dz * 0.5 * (ts(i) + ts(i + 1))), sv, pn, ist, ifa)
      Else
        ist = r(i - 1).Ele2
        ifa = r(i - 1).Ele3
      End If
      r(i) = New GenTernaStr(Of G3dPunto, Integer, Integer)(p, ist, ifa)
    Next
    Return r
  End Function

#End Region

#Region "Parametri dei terreni"

  ''' <summary>Indice di plasticità: limite di liquidità meno limite di plasticità.</summary>
  Public Function IndPlAtterberg(ByVal wl As Double, ByVal wp As Double) As Double
    Return wl - wp
  End Function

  ''' <summary>Densità relativa [%] dagli indici dei vuoti naturale, massimo e minimo.</summary>
  Public Function DenRelIndici(ByVal e As Double, ByVal emax As Double, ByVal emin As Double) As Double
    If emax - emin <= 0.0 Then Return 0.0
    Return 100.0 * (emax - e) / (emax - emin)
  End Function

  ''' <summary>
  ''' Coefficiente di spinta a riposo secondo Jaky, corretto per la sovraconsolidazione:
  ''' K0 = (1 - sen fi) OCR^alfa.
  ''' </summary>
  Public Function K0Jaky(ByVal fi As Double, ByVal ocr As Double, ByVal alfa As Double) As Double
    If ocr < 1.0 Then ocr = 1.0
    Return (1.0 - Math.Sin(fi * Math.PI / 180.0)) * Math.Pow(ocr, alfa)
  End Function

  ''' <summary>
  ''' Coefficiente di spinta attiva di Coulomb. fi angolo di resistenza al taglio, i inclinazione
  ''' del terrapieno, delta angolo di attrito terreno-muro, beta inclinazione del paramento sulla
  ''' verticale (tutti in gradi).
  ''' </summary>
  Public Function KaCoulomb(ByVal fi As Double, ByVal i As Double, ByVal delta As Double, ByVal beta As Double) As Double
    Dim f As Double = fi * Math.PI / 180.0, ii As Double = i * Math.PI / 180.0
    Dim d As Double = delta * Math.PI / 180.0, b As Double = beta * Math.PI / 180.0
    Dim rad As Double = Math.Sin(f + d) * Math.Sin(f - ii) / (Math.Cos(d + b) * Math.Cos(b - ii))
    If rad < 0.0 Then rad = 0.0
    Dim den As Double = Math.Cos(b) * Math.Cos(b) * Math.Cos(d + b) * Math.Pow(1.0 + Math.Sqrt(rad), 2)
    Return Math.Cos(f - b) * Math.Cos(f - b) / den
  End Function

  ''' <summary>
  ''' Coefficiente di spinta passiva di Coulomb, con gli stessi argomenti di KaCoulomb.
  ''' </summary>
  Public Function KpCoulomb(ByVal fi As Double, ByVal i As Double, ByVal delta As Double, ByVal beta As Double) As Double
    Dim f As Double = fi * Math.PI / 180.0, ii As Double = i * Math.PI / 180.0
    Dim d As Double = delta * Math.PI / 180.0, b As Double = beta * Math.PI / 180.0
    Dim rad As Double = Math.Sin(f + d) * Math.Sin(f + ii) / (Math.Cos(d - b) * Math.Cos(ii - b))
    If rad < 0.0 Then rad = 0.0
    Dim q As Double = 1.0 - Math.Sqrt(rad)
    If q <= 0.0 Then Return Double.PositiveInfinity
    Dim den As Double = Math.Cos(b) * Math.Cos(b) * Math.Cos(d - b) * q * q
    Return Math.Cos(f + b) * Math.Cos(f + b) / den
  End Function

  ''' <summary>Riduzione della spinta attiva dovuta alla coesione: - 2 c radq(Ka).</summary>
  Public Function CaRankine(ByVal c As Double, ByVal ka As Double) As Double
    Return -2.0 * c * Math.Sqrt(ka)
  End Function

  ''' <summary>Incremento della spinta passiva dovuto alla coesione: 2 c radq(Kp).</summary>
  Public Function CpRankine(ByVal c As Double, ByVal kp As Double) As Double
    Return 2.0 * c * Math.Sqrt(kp)
  End Function

#End Region

#Region "Liquefazione (Idriss e Boulanger 2004)"

  ''' <summary>
  ''' Rapporto di tensione ciclica riferito a magnitudo 7.5: CSR = 0.65 amax (sv/s'v) rd / MSF.
  ''' amax accelerazione massima al suolo in g, mw magnitudo, sv e s1v tensioni verticali totale
  ''' ed efficace, z profondità dal piano campagna [m].
  ''' </summary>
  Public Function LiqCSRIdrissBoulanger04(ByVal amax As Double, ByVal mw As Double, ByVal sv As Double, ByVal s1v As Double, ByVal z As Double) As Double
    If s1v <= 0.0 Then Return 0.0
    Dim a As Double = -1.012 - 1.126 * Math.Sin(z / 11.73 + 5.133)
    Dim b As Double = 0.106 + 0.118 * Math.Sin(z / 11.28 + 5.142)
    Dim rd As Double = Math.Exp(a + b * mw)
    Dim msf As Double = Math.Min(6.9 * Math.Exp(-mw / 4.0) - 0.058, 1.8)
    Return 0.65 * amax * (sv / s1v) * rd / msf
  End Function

  ''' <summary>
  ''' Resistenza ciclica da prova SPT: n numero di colpi N60, s1v tensione verticale efficace,
  ''' fc contenuto di fine [%].
  ''' </summary>
  Public Function LiqCRRSptIdrissBoulanger04(ByVal n As Double, ByVal s1v As Double, ByVal fc As Double) As Double
    Dim n160 As Double = n
    If s1v > 0.0 Then
      ' Il coefficiente di normalizzazione dipende da (N1)60: qualche iterazione basta.
      For k As Integer = 1 To 10
        Dim m As Double = 0.784 - 0.0768 * Math.Sqrt(Math.Max(n160, 0.0))
        Dim cn As Double = Math.Min(Math.Pow(PressioneAtmosferica / s1v, m), 1.7)
        n160 = cn * n
      Next
    End If
    Dim dn As Double = Math.Exp(1.63 + 9.7 / (fc + 0.01) - Math.Pow(15.7 / (fc + 0.01), 2))
    Dim ncs As Double = n160 + dn
    Return Math.Exp(ncs / 14.1 + Math.Pow(ncs / 126.0, 2) - Math.Pow(ncs / 23.6, 3) + Math.Pow(ncs / 25.4, 4) - 2.8)
  End Function

  ''' <summary>Resistenza ciclica da prova CPT: qc resistenza di punta, s1v tensione verticale efficace.</summary>
  Public Function LiqCRRCptIdrissBoulanger04(ByVal qc As Double, ByVal s1v As Double) As Double
    Dim q As Double = qc / PressioneAtmosferica
    Dim qc1n As Double = q
    If s1v > 0.0 Then
      For k As Integer = 1 To 10
        Dim m As Double = 1.338 - 0.249 * Math.Pow(Math.Max(qc1n, 0.0), 0.264)
        Dim cq As Double = Math.Min(Math.Pow(PressioneAtmosferica / s1v, m), 1.7)
        qc1n = cq * q
      Next
    End If
    Return Math.Exp(qc1n / 540.0 + Math.Pow(qc1n / 67.0, 2) - Math.Pow(qc1n / 80.0, 3) + Math.Pow(qc1n / 114.0, 4) - 3.0)
  End Function

#End Region

#Region "Fondazioni superficiali"

  Private Function Rad(ByVal g As Double) As Double
    Return g * Math.PI / 180.0
  End Function

  ''' <summary>Nq di Prandtl: e^(pi tan fi) tan²(45 + fi/2).</summary>
  Public Function NqPrandtl(ByVal fi As Double) As Double
    Return Math.Exp(Math.PI * Math.Tan(Rad(fi))) * Math.Pow(Math.Tan(Rad(45.0 + fi / 2.0)), 2)
  End Function

  ''' <summary>Nq di Terzaghi: e^(2(3pi/4 - fi/2) tan fi) / (2 cos²(45 + fi/2)).</summary>
  Public Function NqTerzaghi(ByVal fi As Double) As Double
    Return Math.Exp(2.0 * (0.75 * Math.PI - Rad(fi) / 2.0) * Math.Tan(Rad(fi))) / (2.0 * Math.Pow(Math.Cos(Rad(45.0 + fi / 2.0)), 2))
  End Function

  ''' <summary>Nq di Meyerhof, coincidente con quello di Prandtl.</summary>
  Public Function NqMeyerhof(ByVal fi As Double) As Double
    Return NqPrandtl(fi)
  End Function

  ''' <summary>Nq di Stagg e Zienkiewicz per ammassi rocciosi: tan^6(45 + fi/2).</summary>
  Public Function NqStaggZienkiewicz(ByVal fi As Double) As Double
    Return Math.Pow(Math.Tan(Rad(45.0 + fi / 2.0)), 6)
  End Function

  ''' <summary>Nc di Reissner: (Nq - 1) cot fi, 2 + pi per fi nullo.</summary>
  Public Function NcReissner(ByVal fi As Double) As Double
    If fi <= 0.0 Then Return 2.0 + Math.PI
    Return (NqPrandtl(fi) - 1.0) / Math.Tan(Rad(fi))
  End Function

  ''' <summary>Nc di Terzaghi: (Nq - 1) cot fi con Nq di Terzaghi, 5.7 per fi nullo.</summary>
  Public Function NcTerzaghi(ByVal fi As Double) As Double
    If fi <= 0.0 Then Return 1.5 * Math.PI + 1.0
    Return (NqTerzaghi(fi) - 1.0) / Math.Tan(Rad(fi))
  End Function

  ''' <summary>Nc di Meyerhof, coincidente con quello di Reissner.</summary>
  Public Function NcMeyerhof(ByVal fi As Double) As Double
    Return NcReissner(fi)
  End Function

  ''' <summary>Nc di Stagg e Zienkiewicz: 5 tan^4(45 + fi/2).</summary>
  Public Function NcStaggZienkiewicz(ByVal fi As Double) As Double
    Return 5.0 * Math.Pow(Math.Tan(Rad(45.0 + fi / 2.0)), 4)
  End Function

  ''' <summary>Ngamma di Terzaghi, nella forma approssimata 2 (Nq + 1) tan fi / (1 + 0.4 sen 4fi).</summary>
  Public Function NgTerzaghi(ByVal fi As Double) As Double
    Return 2.0 * (NqTerzaghi(fi) + 1.0) * Math.Tan(Rad(fi)) / (1.0 + 0.4 * Math.Sin(4.0 * Rad(fi)))
  End Function

  ''' <summary>Ngamma di Meyerhof: (Nq - 1) tan(1.4 fi).</summary>
  Public Function NgMeyerhof(ByVal fi As Double) As Double
    Return (NqPrandtl(fi) - 1.0) * Math.Tan(Rad(1.4 * fi))
  End Function

  ''' <summary>Ngamma di Vesic: 2 (Nq + 1) tan fi.</summary>
  Public Function NgVesic(ByVal fi As Double) As Double
    Return 2.0 * (NqPrandtl(fi) + 1.0) * Math.Tan(Rad(fi))
  End Function

  ''' <summary>Ngamma di Brinch Hansen: 1.5 (Nq - 1) tan fi.</summary>
  Public Function NgBrinchHansen(ByVal fi As Double) As Double
    Return 1.5 * (NqPrandtl(fi) - 1.0) * Math.Tan(Rad(fi))
  End Function

  ''' <summary>Ngamma di Stagg e Zienkiewicz: Nq + 1.</summary>
  Public Function NgStaggZienkiewicz(ByVal fi As Double) As Double
    Return NqStaggZienkiewicz(fi) + 1.0
  End Function

  ''' <summary>Fattori di forma di Terzaghi, interpolati tra la striscia e la fondazione quadrata.</summary>
  Public Sub STerzaghi(ByVal b As Double, ByVal l As Double, ByRef sq As Double, ByRef sc As Double, ByRef sg As Double)
    Dim r As Double = RapportoBL(b, l)
    sq = 1.0
    sc = 1.0 + 0.3 * r
    sg = 1.0 - 0.2 * r
  End Sub

  ''' <summary>Fattori di forma di Meyerhof: sc = 1 + 0.2 Kp B/L, sq = sg = 1 + 0.1 Kp B/L (fi > 10°).</summary>
  Public Sub SMeyerhof(ByVal fi As Double, ByVal b As Double, ByVal l As Double, ByRef sq As Double, ByRef sc As Double, ByRef sg As Double)
    Dim r As Double = RapportoBL(b, l)
    Dim kp As Double = Math.Pow(Math.Tan(Rad(45.0 + fi / 2.0)), 2)
    sc = 1.0 + 0.2 * kp * r
    If fi > 10.0 Then
      sq = 1.0 + 0.1 * kp * r
    Else
      sq = 1.0
    End If
    sg = sq
  End Sub

  ''' <summary>Fattori di forma di De Beer: sq = 1 + B/L tan fi, sc = 1 + B/L Nq/Nc, sg = 1 - 0.4 B/L.</summary>
  Public Sub SDeBeer(ByVal fi As Double, ByVal b As Double, ByVal l As Double, ByVal nq As Double, ByVal nc As Double, ByRef sq As Double, ByRef sc As Double, ByRef sg As Double)
    Dim r As Double = RapportoBL(b, l)
    sq = 1.0 + r * Math.Tan(Rad(fi))
    sc = 1.0
    If nc > 0.0 Then sc = 1.0 + r * nq / nc
    sg = 1.0 - 0.4 * r
  End Sub

  ''' <summary>Fattori di approfondimento di Meyerhof: dc = 1 + 0.2 radq(Kp) D/B, dq = dg = 1 + 0.1 radq(Kp) D/B (fi > 10°).</summary>
  Public Sub DMeyerhof(ByVal fi As Double, ByVal b As Double, ByVal d As Double, ByRef dq As Double, ByRef dc As Double, ByRef dg As Double)
    Dim kp As Double = Math.Pow(Math.Tan(Rad(45.0 + fi / 2.0)), 2)
    Dim r As Double = 0.0
    If b > 0.0 Then r = d / b
    dc = 1.0 + 0.2 * Math.Sqrt(kp) * r
    If fi > 10.0 Then
      dq = 1.0 + 0.1 * Math.Sqrt(kp) * r
    Else
      dq = 1.0
    End If
    dg = dq
  End Sub

  ''' <summary>
  ''' Fattori di approfondimento di Brinch Hansen: dq = 1 + 2 tan fi (1 - sen fi)² k, dc = dq -
  ''' (1 - dq)/(Nc tan fi) (1 + 0.4 k per fi nullo), dg = 1; k = D/B, oppure arctan(D/B) oltre 1.
  ''' </summary>
  Public Sub DBrinchHansen(ByVal fi As Double, ByVal b As Double, ByVal d As Double, ByVal nc As Double, ByRef dq As Double, ByRef dc As Double, ByRef dg As Double)
    Dim k As Double = 0.0
    If b > 0.0 Then k = d / b
    If k > 1.0 Then k = Math.Atan(k)
    Dim tf As Double = Math.Tan(Rad(fi))
    dq = 1.0 + 2.0 * tf * Math.Pow(1.0 - Math.Sin(Rad(fi)), 2) * k
    If fi > 0.0 AndAlso nc > 0.0 Then
      dc = dq - (1.0 - dq) / (nc * tf)
    Else
      dc = 1.0 + 0.4 * k
    End If
    dg = 1.0
  End Sub

  ''' <summary>
  ''' Fattori di inclinazione del carico di Meyerhof: iq = ic = (1 - theta/90)², ig = (1 -
  ''' theta/fi)², con theta inclinazione del carico sulla verticale.
  ''' </summary>
  Public Sub IMeyerhof(ByVal fi As Double, ByVal v As Double, ByVal h As Double, ByRef iq As Double, ByRef ic As Double, ByRef ig As Double)
    Dim th As Double = 90.0
    If v > 0.0 Then th = Math.Atan(h / v) * 180.0 / Math.PI
    iq = Math.Pow(Math.Max(1.0 - th / 90.0, 0.0), 2)
    ic = iq
    If fi > 0.0 AndAlso th < fi Then
      ig = Math.Pow(1.0 - th / fi, 2)
    Else
      ig = 0.0
    End If
  End Sub

  ''' <summary>
  ''' Fattori di inclinazione del carico di Vesic (carico orizzontale h parallelo al lato b):
  ''' iq = (1 - h/(v + b l c cot fi))^m, ig = (...)^(m+1), ic = iq - (1 - iq)/(Nc tan fi), con m =
  ''' (2 + b/l)/(1 + b/l).
  ''' </summary>
  Public Sub IbVesic(ByVal fi As Double, ByVal c As Double, ByVal b As Double, ByVal l As Double, ByVal v As Double, ByVal h As Double, ByVal nc As Double, ByRef iq As Double, ByRef ic As Double, ByRef ig As Double)
    Dim r As Double = RapportoBL(b, l)
    IVesic(fi, c, b, l, v, h, nc, (2.0 + r) / (1.0 + r), iq, ic, ig)
  End Sub

  ''' <summary>Come IbVesic, con il carico orizzontale parallelo al lato l: m = (2 + l/b)/(1 + l/b).</summary>
  Public Sub IlVesic(ByVal fi As Double, ByVal c As Double, ByVal b As Double, ByVal l As Double, ByVal v As Double, ByVal h As Double, ByVal nc As Double, ByRef iq As Double, ByRef ic As Double, ByRef ig As Double)
    Dim r As Double = 1.0
    If b > 0.0 AndAlso l > 0.0 Then r = l / b
    IVesic(fi, c, b, l, v, h, nc, (2.0 + r) / (1.0 + r), iq, ic, ig)
  End Sub

  Private Sub IVesic(ByVal fi As Double, ByVal c As Double, ByVal b As Double, ByVal l As Double, ByVal v As Double, ByVal h As Double, ByVal nc As Double, ByVal m As Double, ByRef iq As Double, ByRef ic As Double, ByRef ig As Double)
    Dim tf As Double = Math.Tan(Rad(fi))
    If fi > 0.0 Then
      Dim den As Double = v + b * l * c / tf
      Dim x As Double = 0.0
      If den > 0.0 Then x = Math.Max(1.0 - h / den, 0.0)
      iq = Math.Pow(x, m)
      ig = Math.Pow(x, m + 1.0)
      ic = iq
      If nc > 0.0 Then ic = iq - (1.0 - iq) / (nc * tf)
    Else
      iq = 1.0
      ig = 1.0
      ic = 1.0
      If b * l * c * nc > 0.0 Then ic = Math.Max(1.0 - m * h / (b * l * c * nc), 0.0)
    End If
  End Sub

  ''' <summary>
  ''' Fattori di inclinazione della fondazione di Brinch Hansen (eta in gradi): bq = e^(-2 eta tan
  ''' fi), bg = e^(-2.7 eta tan fi), bc = 1 - eta/147.
  ''' </summary>
  Public Sub BBrinchHansen(ByVal fi As Double, ByVal eta As Double, ByRef bq As Double, ByRef bc As Double, ByRef bg As Double)
    Dim tf As Double = Math.Tan(Rad(fi))
    bq = Math.Exp(-2.0 * Rad(eta) * tf)
    bg = Math.Exp(-2.7 * Rad(eta) * tf)
    bc = 1.0 - eta / 147.0
  End Sub

  ''' <summary>
  ''' Fattori di inclinazione della fondazione di Vesic: bq = bg = (1 - eta tan fi)², bc = bq - (1
  ''' - bq)/(Nc tan fi), 1 - 2 eta/(pi + 2) per fi nullo.
  ''' </summary>
  Public Sub BVesic(ByVal fi As Double, ByVal eta As Double, ByVal nc As Double, ByRef bq As Double, ByRef bc As Double, ByRef bg As Double)
    Dim tf As Double = Math.Tan(Rad(fi))
    bq = Math.Pow(Math.Max(1.0 - Rad(eta) * tf, 0.0), 2)
    bg = bq
    If fi > 0.0 AndAlso nc > 0.0 Then
      bc = bq - (1.0 - bq) / (nc * tf)
    Else
      bc = 1.0 - 2.0 * Rad(eta) / (Math.PI + 2.0)
    End If
  End Sub

  ''' <summary>
  ''' Fattori di inclinazione del piano campagna di Brinch Hansen (omega in gradi): gq = gg = (1 -
  ''' 0.5 tan omega)^5, gc = 1 - omega/147.
  ''' </summary>
  Public Sub GBrinchHansen(ByVal fi As Double, ByVal omega As Double, ByRef gq As Double, ByRef gc As Double, ByRef gg As Double)
    gq = Math.Pow(Math.Max(1.0 - 0.5 * Math.Tan(Rad(omega)), 0.0), 5)
    gg = gq
    gc = 1.0 - omega / 147.0
  End Sub

  ''' <summary>
  ''' Fattori di inclinazione del piano campagna di Vesic: gq = gg = (1 - tan omega)², gc = gq - (1
  ''' - gq)/(Nc tan fi), 1 - 2 omega/(pi + 2) per fi nullo.
  ''' </summary>
  Public Sub GVesic(ByVal fi As Double, ByVal omega As Double, ByVal nc As Double, ByRef gq As Double, ByRef gc As Double, ByRef gg As Double)
    gq = Math.Pow(Math.Max(1.0 - Math.Tan(Rad(omega)), 0.0), 2)
    gg = gq
    If fi > 0.0 AndAlso nc > 0.0 Then
      gc = gq - (1.0 - gq) / (nc * Math.Tan(Rad(fi)))
    Else
      gc = 1.0 - 2.0 * Rad(omega) / (Math.PI + 2.0)
    End If
  End Sub

  ''' <summary>Indice di rigidezza di Vesic: Ir = G / (c + q tan fi).</summary>
  Public Function IrVesic(ByVal c As Double, ByVal fi As Double, ByVal g As Double, ByVal q As Double) As Double
    Dim den As Double = c + q * Math.Tan(Rad(fi))
    If den <= 0.0 Then Return Double.PositiveInfinity
    Return g / den
  End Function

  ''' <summary>Indice di rigidezza critico di Vesic: 0.5 e^((3.3 - 0.45 B/L) cot(45 - fi/2)).</summary>
  Public Function IrCritVesic(ByVal fi As Double, ByVal b As Double, ByVal l As Double) As Double
    Return 0.5 * Math.Exp((3.3 - 0.45 * RapportoBL(b, l)) / Math.Tan(Rad(45.0 - fi / 2.0)))
  End Function

  ''' <summary>
  ''' Fattori di punzonamento di Vesic: psiq = psig = e^((-4.4 + 0.6 B/L) tan fi + 3.07 sen fi
  ''' log10(2 Ir)/(1 + sen fi)), psic = psiq - (1 - psiq)/(Nq tan fi), 0.32 + 0.12 B/L + 0.6 log10
  ''' Ir per fi nullo.
  ''' </summary>
  Public Sub PsiVesic(ByVal c As Double, ByVal fi As Double, ByVal g As Double, ByVal b As Double, ByVal l As Double, ByVal q As Double, ByVal nq As Double, ByRef pq As Double, ByRef pc As Double, ByRef pg As Double)
    Dim r As Double = RapportoBL(b, l)
    Dim ir As Double = IrVesic(c, fi, g, q)
    Dim sf As Double = Math.Sin(Rad(fi))
    Dim tf As Double = Math.Tan(Rad(fi))
    pq = Math.Min(Math.Exp((-4.4 + 0.6 * r) * tf + 3.07 * sf * Math.Log10(2.0 * ir) / (1.0 + sf)), 1.0)
    pg = pq
    If fi > 0.0 AndAlso nq > 0.0 Then
      pc = pq - (1.0 - pq) / (nq * tf)
    Else
      pc = Math.Min(0.32 + 0.12 * r + 0.6 * Math.Log10(ir), 1.0)
    End If
  End Sub

  ''' <summary>
  ''' Fattori sismici di Paolucci e Pecker (effetti inerziali): zq = zg = (1 - kh/tan fi)^0.35, zc = 1.
  ''' </summary>
  Public Sub ZPaolucciPecker(ByVal fi As Double, ByVal kh As Double, ByRef zq As Double, ByRef zc As Double, ByRef zg As Double)
    zq = Math.Pow(Math.Max(1.0 - kh / Math.Tan(Rad(fi)), 0.0), 0.35)
    zg = zq
    zc = 1.0
  End Sub

  ''' <summary>
  ''' Fattori sismici di Maugeri e Novità (effetti inerziali): hq = hg = (1 - kh/tan fi)^0.45, hc = 1.
  ''' </summary>
  Public Sub HfMaugeriNovita(ByVal fi As Double, ByVal kh As Double, ByRef hq As Double, ByRef hc As Double, ByRef hg As Double)
    hq = Math.Pow(Math.Max(1.0 - kh / Math.Tan(Rad(fi)), 0.0), 0.45)
    hg = hq
    hc = 1.0
  End Sub

  ''' <summary>Fattore di capacità portante non drenato Nc = π + 2 (Prandtl).</summary>
  Public Function NcNonDren() As Double
    Return Math.PI + 2.0
  End Function

  ''' <summary>Fattore di forma non drenato sc = 1 + 0,2 b/l (Skempton), b lato minore.</summary>
  Public Function ScNonDren(ByVal b As Double, ByVal l As Double) As Double
    Return 1.0 + 0.2 * RapportoBL(b, l)
  End Function

  ''' <summary>
  ''' Fattore di profondità non drenato dc = 1 + 0,4 k, con k = d/b fino a 1 e arctan(d/b) oltre
  ''' (come dc di DBrinchHansen per fi = 0).
  ''' </summary>
  Public Function DcNonDren(ByVal b As Double, ByVal d As Double) As Double
    Dim k As Double = 0.0
    If b > 0.0 Then k = d / b
    If k > 1.0 Then k = Math.Atan(k)
    Return 1.0 + 0.4 * k
  End Function

  ''' <summary>
  ''' Fattore di inclinazione del carico non drenato di Vesic, con il carico orizzontale h
  ''' parallelo al lato b: ic = 1 − m h / (b l su Nc), m = (2 + b/l)/(1 + b/l), non negativo.
  ''' </summary>
  Public Function IbNonDren(ByVal su As Double, ByVal b As Double, ByVal l As Double, ByVal h As Double, ByVal nc As Double) As Double
    Dim iq, ic, ig As Double
    IbVesic(0.0, su, b, l, 0.0, h, nc, iq, ic, ig)
    Return ic
  End Function

  ''' <summary>
  ''' Rigidezze della testa di un palo in un terreno elastico, con modulo di taglio g0 + dg z:
  ''' orizzontale kh e a rotazione kr del palo flessibile di Randolph (1981), con lunghezza
  ''' critica lc = d (E/G*)^(2/7) e G* = G (1 + 3ν/4) preso a lc/2; assiale kv di Randolph e Wroth
  ''' (1978) per il palo comprimibile. Con la testa incernierata (cer) kh è quella a testa libera e
  ''' kr è nulla; con la testa incastrata kh è quella a rotazione impedita. mh è il momento
  ''' d'incastro in testa per unità di forza orizzontale (0 per la cerniera).
  ''' </summary>
  Public Sub PaloElasRigidezza(ByVal d As Double, ByVal l As Double, ByVal e As Double, ByVal g0 As Double, ByVal dg As Double,
                               ByVal nu As Double, ByVal cer As Boolean,
                               ByRef kh As Double, ByRef kr As Double, ByRef kv As Double, ByRef mh As Double)
    kh = 0.0 : kr = 0.0 : kv = 0.0 : mh = 0.0
    If d <= 0.0 OrElse l <= 0.0 OrElse e <= 0.0 OrElse g0 + dg * l <= 0.0 Then Return
    Dim r0 As Double = 0.5 * d
    ' carico orizzontale: lunghezza critica e modulo a metà di essa (la lunghezza efficace non
    ' supera quella del palo)
    Dim gs As Double = Math.Max(g0, 0.000000001) * (1.0 + 0.75 * nu)
    Dim lc As Double = d * Math.Pow(e / gs, 2.0 / 7.0)
    For it As Integer = 1 To 20
      gs = Math.Max(g0 + dg * Math.Min(lc, l) / 2.0, 0.000000001) * (1.0 + 0.75 * nu)
      lc = d * Math.Pow(e / gs, 2.0 / 7.0)
    Next
    Dim gsl As Double = Math.Max(g0 + dg * lc / 4.0, 0.000000001) * (1.0 + 0.75 * nu)
    Dim rc As Double = gsl / gs
    Dim a As Double = 0.5 * lc
    Dim c As Double = Math.Pow(e / gs, 1.0 / 7.0) / (rc * gs)
    Dim ruh As Double = 0.27 / a
    Dim rum As Double = 0.3 / (a * a)
    Dim rth As Double = 0.3 / (a * a)
    Dim rtm As Double = 0.8 / (Math.Sqrt(rc) * a * a * a)
    If cer Then
      kh = 1.0 / (c * ruh)
    Else
      mh = -rth / rtm
      kh = 1.0 / (c * (ruh + rum * mh))
      kr = 1.0 / (c * rtm)
    End If
    ' carico assiale
    Dim gl As Double = g0 + dg * l
    Dim rho As Double = (g0 + dg * l / 2.0) / gl
    Dim lam As Double = e / gl
    Dim zeta As Double = Math.Log(Math.Max(2.5 * rho * (1.0 - nu) * l / r0, 1.0000001))
    Dim mul As Double = Math.Sqrt(2.0 / (zeta * lam)) * l / r0
    Dim th As Double = Math.Tanh(mul) / mul
    Dim num As Double = 4.0 / (1.0 - nu) + 2.0 * Math.PI * rho / zeta * th * l / r0
    Dim den As Double = 1.0 + 4.0 / (Math.PI * lam * (1.0 - nu)) * th * l / r0
    kv = gl * r0 * num / den
  End Sub

  ' Rapporto tra il lato minore e il maggiore (0 per la striscia indefinita).
  Private Function RapportoBL(ByVal b As Double, ByVal l As Double) As Double
    If b <= 0.0 OrElse l <= 0.0 Then Return 0.0
    Return Math.Min(b, l) / Math.Max(b, l)
  End Function

#End Region

#Region "Micropali (Bustamante e Doix)"

  ''' <summary>
  ''' Coefficienti alfa = Ds/Dd (diametro del bulbo su diametro di perforazione) della tabella di
  ''' Bustamante e Doix per il terreno e la tecnica di iniezione: cd0 e cd1 sono il minimo e il
  ''' massimo suggeriti, alfa0 e alfa1 gli stessi valori (la tabella ne dà uno solo per coppia).
  ''' </summary>
  Public Sub BustDoixAlpha(ByVal ts As BustDoixTipoSuolo, ByVal ti As BustDoixTipoIniezione, ByRef cd0 As Double, ByRef cd1 As Double, ByRef alfa0 As Double, ByRef alfa1 As Double)
    Dim irs As Boolean = (ti = BustDoixTipoIniezione.IRS)
    Select Case ts
      Case BustDoixTipoSuolo.Ghiaia
        If irs Then cd0 = 1.8 : cd1 = 1.8 Else cd0 = 1.3 : cd1 = 1.4
      Case BustDoixTipoSuolo.GhiaiaSabbiosa
        If irs Then cd0 = 1.6 : cd1 = 1.8 Else cd0 = 1.2 : cd1 = 1.4
      Case BustDoixTipoSuolo.SabbiaGhiaiosa
        If irs Then cd0 = 1.5 : cd1 = 1.6 Else cd0 = 1.2 : cd1 = 1.3
      Case BustDoixTipoSuolo.SabbiaGrossolana, BustDoixTipoSuolo.SabbiaMedia, BustDoixTipoSuolo.SabbiaFina, BustDoixTipoSuolo.SabbiaLimosa
        If irs Then cd0 = 1.4 : cd1 = 1.5 Else cd0 = 1.1 : cd1 = 1.2
      Case BustDoixTipoSuolo.Limo
        If irs Then cd0 = 1.4 : cd1 = 1.6 Else cd0 = 1.1 : cd1 = 1.2
      Case BustDoixTipoSuolo.Argilla
        If irs Then cd0 = 1.8 : cd1 = 2.0 Else cd0 = 1.2 : cd1 = 1.2
      Case Else
        If irs Then cd0 = 1.8 : cd1 = 1.8 Else cd0 = 1.1 : cd1 = 1.2
    End Select
    alfa0 = cd0
    alfa1 = cd1
  End Sub

  ''' <summary>
  ''' Pressione limite pressiometrica [kPa] stimata dal numero di colpi Nspt: 50 N nei terreni
  ''' granulari, 67 N in limi e argille, 60 N nelle rocce tenere.
  ''' </summary>
  Public Function BustDoixConvertiNsptInPl(ByVal ts As BustDoixTipoSuolo, ByVal nspt As Double) As Double
    Select Case ts
      Case BustDoixTipoSuolo.Limo, BustDoixTipoSuolo.Argilla
        Return 67.0 * nspt
      Case BustDoixTipoSuolo.Marna, BustDoixTipoSuolo.CalcariMarnosi, BustDoixTipoSuolo.GessoAlteratoEFratturato
        Return 60.0 * nspt
      Case Else
        Return 50.0 * nspt
    End Select
  End Function

  ''' <summary>
  ''' Attrito laterale unitario [kPa] dalle curve di Bustamante e Doix in funzione della
  ''' pressione limite pl [kPa]: curve SG (sabbie e ghiaie), AL (limi e argille) e MC (marne e
  ''' calcari), nella versione IRS o IGU, limitate al valore massimo delle curve.
  ''' </summary>
  Public Function BustDoixQs(ByVal ts As BustDoixTipoSuolo, ByVal pl As Double, ByVal ti As BustDoixTipoIniezione) As Double
    Dim plm As Double = Math.Max(pl, 0.0) / 1000.0
    Dim qs As Double
    Dim irs As Boolean = (ti = BustDoixTipoIniezione.IRS)
    Select Case ts
      Case BustDoixTipoSuolo.Limo, BustDoixTipoSuolo.Argilla
        If irs Then qs = Math.Min(0.05 + 0.1 * plm, 0.4) Else qs = Math.Min(0.03 + 0.07 * plm, 0.3)
      Case BustDoixTipoSuolo.Marna, BustDoixTipoSuolo.CalcariMarnosi, BustDoixTipoSuolo.GessoAlteratoEFratturato
        If irs Then qs = Math.Min(0.1 + 0.1 * plm, 0.6) Else qs = Math.Min(0.06 + 0.08 * plm, 0.45)
      Case Else
        If irs Then qs = Math.Min(0.05 + 0.12 * plm, 0.8) Else qs = Math.Min(0.04 + 0.08 * plm, 0.5)
    End Select
    Return qs * 1000.0
  End Function

#End Region

End Module

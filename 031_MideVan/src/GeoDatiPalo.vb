''' <summary>
''' Dati di calcolo di un palo in un sondaggio: il palo, il sondaggio e le prove, i valori alle
''' quote di calcolo (<see cref="GeoDatiPaloValori"/>) e le portate calcolate dai metodi
''' (<see cref="GeoDatiPaloPortate"/>).
''' </summary>
Public NotInheritable Class GeoDatiPalo

  Private m_pa As IGeoPalo
  Private m_so As IGeoSondaggioVerticale
  Private m_spt As IList(Of IGeoProvaSPT)
  Private m_cpt As IList(Of IGeoProvaCPT)
  ''' <summary>
  ''' Created once. Calcola recomputes it in place, so callers holding Valori see the new quotes.
  ''' </summary>
  Private m_val As New GeoDatiPaloValori
  ''' <summary>
  ''' Replaced on each Calcola, so a reference obtained from Portate earlier does not see later
  ''' results.
  ''' </summary>
  Private m_por As GeoDatiPaloPortate
  ''' <summary>
  ''' Nothing until the first Calcola; DatiQuota then applies no partial coefficients.
  ''' </summary>
  Private m_opz As GeoPalo.OpzCalcolo

  Public Sub New(ByVal pa As IGeoPalo, ByVal so As IGeoSondaggioVerticale, ByVal pspt As IList(Of IGeoProvaSPT), ByVal pcpt As IList(Of IGeoProvaCPT))
    m_pa = pa
    m_so = so
    ' Missing test lists become empty lists, so ProvaSPTNumero and ProvaCPTNumero return 0 instead
    ' of failing.
    m_spt = If(pspt, New List(Of IGeoProvaSPT))
    m_cpt = If(pcpt, New List(Of IGeoProvaCPT))
    ' Built from m_val as it stands before any Calcola, which works because the field initializer
    ' has already created m_val. GeoDatiPaloPortate reads Valori and StIndiciPaloFusto through
    ' this object.
    m_por = New GeoDatiPaloPortate(Me)
  End Sub

  ''' <summary>
  ''' Calcola le quote e i valori lungo il palo con le opzioni date e azzera le portate; False se
  ''' il palo non si trova nel sondaggio.
  ''' </summary>
  Public Function Calcola(ByVal opzc As GeoPalo.OpzCalcolo) As Boolean
    ' Stored before the calculation so DatiQuota uses the same options as the values.
    m_opz = opzc
    Dim ok As Boolean = m_val.Calcola(m_pa, m_so, m_spt, m_cpt, opzc)
    ' Rebuilt after the values so its arrays and shaft tracts match the new numbers of strata,
    ' annular enlargements and quotes. All curves added earlier are dropped, even when ok is
    ' False.
    m_por = New GeoDatiPaloPortate(Me)
    Return ok
  End Function

  Public ReadOnly Property Palo As IGeoPalo
    Get
      Return m_pa
    End Get
  End Property

  Public ReadOnly Property Sondaggio As IGeoSondaggioVerticale
    Get
      Return m_so
    End Get
  End Property

  Public ReadOnly Property Valori As GeoDatiPaloValori
    Get
      Return m_val
    End Get
  End Property

  Public ReadOnly Property Portate As GeoDatiPaloPortate
    Get
      Return m_por
    End Get
  End Property

  Public ReadOnly Property ProvaSPTNumero As Integer
    Get
      Return m_spt.Count
    End Get
  End Property

  Public ReadOnly Property ProvaCPTNumero As Integer
    Get
      Return m_cpt.Count
    End Get
  End Property

#Region "Valori alle quote"

  Public ReadOnly Property QcZ(ByVal i As Integer) As MatCoordLim
    Get
      Return m_val.QcZ(i)
    End Get
  End Property

  Public ReadOnly Property QcStratoInd(ByVal i As Integer) As Integer
    Get
      Return m_val.QcStratoInd(i)
    End Get
  End Property

  ''' <summary>Terreno alla quota i, Nothing se la quota non è in uno strato.</summary>
  Public ReadOnly Property QcStrato(ByVal i As Integer) As GeoTerreno
    Get
      Dim ist As Integer = m_val.QcStratoInd(i)
      ' A negative stratum index marks a quote that is not inside any stratum.
      If ist < 0 Then Return Nothing
      Return m_so.StratoInd(ist)
    End Get
  End Property

  ''' <summary>Terreno dello strato ist, Nothing per un indice non valido.</summary>
  Public ReadOnly Property StTerreno(ByVal ist As Integer) As GeoTerreno
    Get
      ' Range check against the borehole, so invalid indices give Nothing instead of an exception.
      If ist < 0 OrElse ist >= m_so.NumeroStrati Then Return Nothing
      Return m_so.StratoInd(ist)
    End Get
  End Property

  Public ReadOnly Property QcNSpt(ByVal ip As Integer, ByVal iqc As Integer) As Double
    Get
      Return m_val.QcNSpt(ip, iqc)
    End Get
  End Property

  Public ReadOnly Property QcQcCpt(ByVal ip As Integer, ByVal iqc As Integer) As Double
    Get
      Return m_val.QcQcCpt(ip, iqc)
    End Get
  End Property

  Public Function QcLiqOk(ByVal i As Integer) As Boolean
    Return m_val.QcLiqOk(i)
  End Function

  ''' <summary>
  ''' Vero se nel tratto di quote da i0 a i1 la resistenza ciclica media non è inferiore alla
  ''' sollecitazione ciclica media (nessuna liquefazione in media).
  ''' </summary>
  Public Function QcMedLiqOk(ByVal i0 As Integer, ByVal i1 As Integer) As Boolean
    ' Comparing the sums is the same as comparing the averages, because both cover the same number
    ' of quotes. For example, CRR 0.2 and 0.3 against CSR 0.25 and 0.2 gives 0.5 >= 0.45, which
    ' returns True.
    Dim crr, csr As Double
    For i As Integer = i0 To i1
      crr += m_val.QcLiqCRR(i)
      csr += m_val.QcLiqCSR(i)
    Next
    ' No cyclic stress in the range counts as no liquefaction. This includes an empty range with
    ' i1 < i0, where the loop does not run.
    If csr <= 0.0 Then Return True
    Return crr >= csr
  End Function

  ''' <summary>Nspt medio della prova ip nel tratto di quote da i0 a i1.</summary>
  Public Function QcMedNSpt(ByVal i0 As Integer, ByVal i1 As Integer, ByVal ip As Integer) As Double
    ' An inverted range returns 0 and avoids dividing by zero or a negative count.
    If i1 < i0 Then Return 0.0
    Dim s As Double
    For i As Integer = i0 To i1
      s += m_val.QcNSpt(ip, i)
    Next
    ' For example, i0 = 2 and i1 = 4 with Nspt 10, 20 and 30 gives 60 / 3 = 20.
    Return s / (i1 - i0 + 1)
  End Function

  Public Function QcTensSigma1v(ByVal i As Integer) As Double
    Return m_val.QcTensSigma1v(i)
  End Function

  Public ReadOnly Property QcTensPressNeut(ByVal i As Integer) As Double
    Get
      Return m_val.QcTensPressNeut(i)
    End Get
  End Property

  Public ReadOnly Property QcDiamPaloQb As Double
    Get
      Return m_val.QcDiamPaloQb
    End Get
  End Property

  Public ReadOnly Property QcDiamPaloQscMed As Double
    Get
      Return m_val.QcDiamPaloQscMed
    End Get
  End Property

  Public ReadOnly Property QcDiamPaloQsc(ByVal i As Integer) As Double
    Get
      Return m_val.QcDiamPaloQsc(i)
    End Get
  End Property

  Public ReadOnly Property QcDiamPaloQst(ByVal i As Integer) As Double
    Get
      Return m_val.QcDiamPaloQst(i)
    End Get
  End Property

  Public ReadOnly Property QcDiamPaloTr(ByVal i As Integer) As Double
    Get
      Return m_val.QcDiamPaloTr(i)
    End Get
  End Property

  Public ReadOnly Property QcMatAttritoQsc(ByVal i As Integer) As Geo.TipoMatAttrito
    Get
      Return m_val.QcMatAttritoQsc(i)
    End Get
  End Property

  Public ReadOnly Property QcMatAttritoQst(ByVal i As Integer) As Geo.TipoMatAttrito
    Get
      Return m_val.QcMatAttritoQst(i)
    End Get
  End Property

  ''' <summary>Resistenza di punta della prova CPT icpt alla quota z.</summary>
  Public Function DatiCptQc(ByVal icpt As Integer, ByVal z As Double) As Double
    ' icpt must be a valid index into the CPT list given to the constructor.
    Return Geo.QcQuota(m_cpt(icpt), z)
  End Function

  ''' <summary>
  ''' Tensione verticale totale e pressione neutra alla quota z, con i coefficienti dei pesi delle
  ''' opzioni di calcolo, e terreno e fluido che vi si trovano (Nothing se assenti).
  ''' </summary>
  Public Sub DatiQuota(ByVal z As Double, ByRef sv As Double, ByRef pn As Double, ByRef ter As GeoTerreno, ByRef flu As GeoFluido)
    ' Weight coefficient: multiplied by the action factor and divided by the soil factor when the
    ' options enable them. For example, GammaG1Fav 0.9 and GammaGt 1.2 give 0.9 / 1.2 = 0.75.
    Dim cgt As Double = 1.0
    If m_opz IsNot Nothing Then
      If m_opz.UsaFsAzioni Then cgt *= m_opz.FsAzioni.GammaG1Fav
      If m_opz.UsaFsTerreno Then cgt /= m_opz.FsTerreno.GammaGt
    End If
    Dim ite, ifa As Integer
    ' The borehole returns the stresses at z together with the indices of the layer and water
    ' table there, or a negative index when there is none.
    m_so.DatiQuotaZ(New MatCoordLim(z), cgt, 1.0, sv, pn, ite, ifa)
    ' The ByRef outputs are cleared first, so a caller's old objects never survive a quote without
    ' a layer or water table.
    ter = Nothing
    flu = Nothing
    If ite >= 0 Then ter = m_so.StratoInd(ite)
    If ifa >= 0 Then flu = m_so.FaldaInd(ifa)
  End Sub

#End Region

#Region "Palo e strati"

  Public ReadOnly Property PaQc1 As Integer
    Get
      Return m_val.PaQc1
    End Get
  End Property

  Public ReadOnly Property PaQcZInfQb0 As Integer
    Get
      Return m_val.PaQcZInfQb0
    End Get
  End Property

  Public ReadOnly Property PaQcZInfQb1 As Integer
    Get
      Return m_val.PaQcZInfQb1
    End Get
  End Property

  Public ReadOnly Property PaTerZ0 As Double
    Get
      Return m_val.PaTerZ0
    End Get
  End Property

  Public ReadOnly Property PaZ1 As Double
    Get
      Return m_val.PaZ1
    End Get
  End Property

  Public ReadOnly Property QaacAb(ByVal i As Integer) As Double
    Get
      Return m_val.QaacAb(i)
    End Get
  End Property

  Public ReadOnly Property QaacDe(ByVal i As Integer) As Double
    Get
      Return m_val.QaacDe(i)
    End Get
  End Property

  Public ReadOnly Property QaacEf(ByVal i As Integer) As Boolean
    Get
      Return m_val.QaacEf(i)
    End Get
  End Property

  Public ReadOnly Property QaacQc(ByVal i As Integer) As Integer
    Get
      Return m_val.QaacQc(i)
    End Get
  End Property

  Public ReadOnly Property QaacQcQb0(ByVal i As Integer) As Integer
    Get
      Return m_val.QaacQcQb0(i)
    End Get
  End Property

  Public ReadOnly Property QaacQcQb1(ByVal i As Integer) As Integer
    Get
      Return m_val.QaacQcQb1(i)
    End Get
  End Property

  Public ReadOnly Property QaacZ(ByVal i As Integer) As Double
    Get
      Return m_val.QaacZ(i)
    End Get
  End Property

  Public Function StIndDaQc(ByVal iqc As Integer, ByRef ist As Integer, ByRef iqc0 As Integer, ByRef iqc1 As Integer) As Boolean
    Return m_val.StIndDaQc(iqc, ist, iqc0, iqc1)
  End Function

  Public Function StIndiciPaloBase(ByRef iqc0 As Integer, ByRef iqc1 As Integer, ByRef iqcb As Integer) As Boolean
    Return m_val.StIndiciPaloBase(iqc0, iqc1, iqcb)
  End Function

  Public Function StIndiciPaloAlAnc(ByVal iaac As Integer, ByRef iqc0 As Integer, ByRef iqc1 As Integer, ByRef iqcaa As Integer) As Boolean
    Return m_val.StIndiciPaloAlAnc(iaac, iqc0, iqc1, iqcaa)
  End Function

  Public Function StIndiciPaloFusto(ByVal ist As Integer, ByRef iqc0 As Integer, ByRef iqc1 As Integer) As Boolean
    ' Out-of-range strata report False with both indices at -1. The GeoDatiPaloPortate constructor
    ' relies on False to mark a stratum the shaft does not cross.
    If ist < 0 OrElse ist >= m_val.StNumero Then
      iqc0 = -1
      iqc1 = -1
      Return False
    End If
    Return m_val.StIndiciPaloFusto(ist, iqc0, iqc1)
  End Function

#End Region

End Class

''' <summary>
''' Portate di un palo: per ogni metodo applicato, le curve di calcolo (una per ciascun dato
''' disponibile più l'eventuale curva media) e i coefficienti di sicurezza; per ogni strato, per
''' la base e per gli allargamenti anulari, i valori di calcolo risultanti dalla combinazione dei
''' metodi. Le quote sono quelle di <see cref="GeoDatiPaloValori"/>.
''' </summary>
Public NotInheritable Class GeoDatiPaloPortate

#Region "Dati di un metodo"

  ''' <summary>Curve della portata di base (o di un allargamento anulare) calcolate da un metodo.</summary>
  Public NotInheritable Class DatiQb
    ''' <summary>
    ''' Arrays hold ncu + ncd entries: computed curves at 0 to ncu-1, then the average curves. For
    ''' example, ncu = 3 and ncd = 1 puts the average at index 3.
    ''' </summary>
    Private m_mc As Geo.MCalPaloQb
    Private m_ncu, m_ncd As Integer
    Private m_qb(), m_qbc(), m_sdc(), m_plc() As Double

    Friend Sub New(ByVal mc As Geo.MCalPaloQb, ByVal ncu As Integer, ByVal ncd As Integer)
      m_mc = mc
      m_ncu = ncu
      m_ncd = ncd
      ' Callers reject ncu + ncd <= 0, so every array has at least one entry.
      ReDim m_qb(ncu + ncd - 1), m_qbc(ncu + ncd - 1), m_sdc(ncu + ncd - 1), m_plc(ncu + ncd - 1)
      ' -1 means no characteristic curve has been chosen yet; the parameterless Qbc, SDc and Plc
      ' return 0 until it is set.
      IndiceCuC = -1
      ' Both factors start at 1, so CoeffCuC is neutral until they are assigned.
      CoeffCuCProve = 1.0
      CoeffCuCPalo = 1.0
    End Sub

    Public ReadOnly Property Metodo As Geo.MCalPaloQb
      Get
        Return m_mc
      End Get
    End Property

    ''' <summary>Numero di curve calcolate dai dati.</summary>
    Public ReadOnly Property CuNumero As Integer
      Get
        Return m_ncu
      End Get
    End Property

    ''' <summary>Numero di curve medie, che seguono quelle calcolate.</summary>
    Public ReadOnly Property CdNumero As Integer
      Get
        Return m_ncd
      End Get
    End Property

    ''' <summary>Portata di base unitaria della curva k.</summary>
    Default Public Property Qb(ByVal k As Integer) As Double
      Get
        Return m_qb(k)
      End Get
      Set(ByVal value As Double)
        m_qb(k) = value
      End Set
    End Property

    ''' <summary>Portata di base della curva k.</summary>
    Public Property Qbc(ByVal k As Integer) As Double
      Get
        Return m_qbc(k)
      End Get
      Set(ByVal value As Double)
        m_qbc(k) = value
      End Set
    End Property

    ''' <summary>Portata di base della curva caratteristica.</summary>
    Public ReadOnly Property Qbc As Double
      Get
        If IndiceCuC < 0 Then Return 0.0
        ' IndiceCuC must be below CuNumero + CdNumero, otherwise this read throws.
        Return m_qbc(IndiceCuC)
      End Get
    End Property

    ''' <summary>Spostamento di mobilitazione (s/D) della curva k.</summary>
    Public Property SDc(ByVal k As Integer) As Double
      Get
        Return m_sdc(k)
      End Get
      Set(ByVal value As Double)
        m_sdc(k) = value
      End Set
    End Property

    Public ReadOnly Property SDc As Double
      Get
        If IndiceCuC < 0 Then Return 0.0
        Return m_sdc(IndiceCuC)
      End Get
    End Property

    ''' <summary>Portata laterale nella zona della base, della curva k.</summary>
    Public Property Plc(ByVal k As Integer) As Double
      Get
        Return m_plc(k)
      End Get
      Set(ByVal value As Double)
        m_plc(k) = value
      End Set
    End Property

    Public ReadOnly Property Plc As Double
      Get
        If IndiceCuC < 0 Then Return 0.0
        Return m_plc(IndiceCuC)
      End Get
    End Property

    Public Property IndiceCuC As Integer
    Public Property CoeffCuCProve As Double
    Public Property CoeffCuCPalo As Double

    ''' <summary>Coefficiente complessivo: fattore di correlazione per coefficiente del palo.</summary>
    Public ReadOnly Property CoeffCuC As Double
      Get
        ' For example, 1.48 and 1.35 give 1.998.
        Return CoeffCuCProve * CoeffCuCPalo
      End Get
    End Property

    ''' <summary>
    ''' Clears only the results; method, curve counts, IndiceCuC and the coefficients are kept.
    ''' </summary>
    Public Sub AzzeraPortate()
      Array.Clear(m_qb, 0, m_qb.Length)
      Array.Clear(m_qbc, 0, m_qbc.Length)
      Array.Clear(m_sdc, 0, m_sdc.Length)
      Array.Clear(m_plc, 0, m_plc.Length)
    End Sub
  End Class

  ''' <summary>Curve della portata laterale di uno strato calcolate da un metodo.</summary>
  Public NotInheritable Class DatiQs
    ''' <summary>
    ''' Compression and tension curves are kept side by side, each with its own characteristic index
    ''' and coefficients.
    ''' </summary>
    Private m_mc As Geo.MCalPaloQs
    Private m_ncu, m_ncd, m_i0, m_i1 As Integer
    Private m_fsc(,), m_fst(,) As Double
    Private m_qsc(), m_qst(), m_sdc(), m_sdt() As Double

    Friend Sub New(ByVal mc As Geo.MCalPaloQs, ByVal ncu As Integer, ByVal ncd As Integer, ByVal i0 As Integer, ByVal i1 As Integer)
      m_mc = mc
      m_ncu = ncu
      m_ncd = ncd
      m_i0 = i0
      m_i1 = i1
      ' One column per quote of the shaft tract from i0 to i1. For example, i0 = 12 and i1 = 17
      ' give 6 columns, and quote 12 maps to column 0.
      ReDim m_fsc(ncu + ncd - 1, i1 - i0), m_fst(ncu + ncd - 1, i1 - i0)
      ReDim m_qsc(ncu + ncd - 1), m_qst(ncu + ncd - 1), m_sdc(ncu + ncd - 1), m_sdt(ncu + ncd - 1)
      ' Compression and tension choose their characteristic curves independently; -1 makes the
      ' scalar reads return 0.
      IndiceCuC = -1
      IndiceCuT = -1
      CoeffCuCProve = 1.0 : CoeffCuCPalo = 1.0
      CoeffCuTProve = 1.0 : CoeffCuTPalo = 1.0
    End Sub

    Public ReadOnly Property Metodo As Geo.MCalPaloQs
      Get
        Return m_mc
      End Get
    End Property

    Public ReadOnly Property CuNumero As Integer
      Get
        Return m_ncu
      End Get
    End Property

    Public ReadOnly Property CdNumero As Integer
      Get
        Return m_ncd
      End Get
    End Property

    ''' <summary>Prima quota di calcolo del fusto nello strato.</summary>
    Public ReadOnly Property QcIndice0 As Integer
      Get
        Return m_i0
      End Get
    End Property

    ''' <summary>Ultima quota di calcolo del fusto nello strato.</summary>
    Public ReadOnly Property QcIndice1 As Integer
      Get
        Return m_i1
      End Get
    End Property

    ''' <summary>Attrito laterale unitario in compressione della curva k alla quota iqc.</summary>
    Public Property QcFsc(ByVal k As Integer, ByVal iqc As Integer) As Double
      Get
        ' iqc is an absolute quote index and must lie between QcIndice0 and QcIndice1; values
        ' outside that range throw.
        Return m_fsc(k, iqc - m_i0)
      End Get
      Set(ByVal value As Double)
        m_fsc(k, iqc - m_i0) = value
      End Set
    End Property

    ''' <summary>Attrito laterale unitario in compressione della curva caratteristica alla quota iqc.</summary>
    Public ReadOnly Property QcFsc(ByVal iqc As Integer) As Double
      Get
        If IndiceCuC < 0 Then Return 0.0
        ' Uses the compression characteristic curve; QcFst uses IndiceCuT instead.
        Return m_fsc(IndiceCuC, iqc - m_i0)
      End Get
    End Property

    Public Property QcFst(ByVal k As Integer, ByVal iqc As Integer) As Double
      Get
        Return m_fst(k, iqc - m_i0)
      End Get
      Set(ByVal value As Double)
        m_fst(k, iqc - m_i0) = value
      End Set
    End Property

    Public ReadOnly Property QcFst(ByVal iqc As Integer) As Double
      Get
        If IndiceCuT < 0 Then Return 0.0
        Return m_fst(IndiceCuT, iqc - m_i0)
      End Get
    End Property

    Public Property Qsc(ByVal k As Integer) As Double
      Get
        Return m_qsc(k)
      End Get
      Set(ByVal value As Double)
        m_qsc(k) = value
      End Set
    End Property

    Public ReadOnly Property Qsc As Double
      Get
        If IndiceCuC < 0 Then Return 0.0
        Return m_qsc(IndiceCuC)
      End Get
    End Property

    Public Property Qst(ByVal k As Integer) As Double
      Get
        Return m_qst(k)
      End Get
      Set(ByVal value As Double)
        m_qst(k) = value
      End Set
    End Property

    Public ReadOnly Property Qst As Double
      Get
        If IndiceCuT < 0 Then Return 0.0
        Return m_qst(IndiceCuT)
      End Get
    End Property

    Public Property SDc(ByVal k As Integer) As Double
      Get
        Return m_sdc(k)
      End Get
      Set(ByVal value As Double)
        m_sdc(k) = value
      End Set
    End Property

    Public ReadOnly Property SDc As Double
      Get
        If IndiceCuC < 0 Then Return 0.0
        Return m_sdc(IndiceCuC)
      End Get
    End Property

    Public Property SDt(ByVal k As Integer) As Double
      Get
        Return m_sdt(k)
      End Get
      Set(ByVal value As Double)
        m_sdt(k) = value
      End Set
    End Property

    Public ReadOnly Property SDt As Double
      Get
        If IndiceCuT < 0 Then Return 0.0
        Return m_sdt(IndiceCuT)
      End Get
    End Property

    Public Property IndiceCuC As Integer
    Public Property IndiceCuT As Integer
    Public Property CoeffCuCProve As Double
    Public Property CoeffCuCPalo As Double
    Public Property CoeffCuTProve As Double
    Public Property CoeffCuTPalo As Double

    Public ReadOnly Property CoeffCuC As Double
      Get
        Return CoeffCuCProve * CoeffCuCPalo
      End Get
    End Property

    Public ReadOnly Property CoeffCuT As Double
      Get
        Return CoeffCuTProve * CoeffCuTPalo
      End Get
    End Property

    Public Sub AzzeraPortate()
      ' Array.Clear with Length clears every element of the two-dimensional arrays, not only one
      ' row.
      Array.Clear(m_fsc, 0, m_fsc.Length)
      Array.Clear(m_fst, 0, m_fst.Length)
      Array.Clear(m_qsc, 0, m_qsc.Length)
      Array.Clear(m_qst, 0, m_qst.Length)
      Array.Clear(m_sdc, 0, m_sdc.Length)
      Array.Clear(m_sdt, 0, m_sdt.Length)
    End Sub
  End Class

  ''' <summary>Curve della resistenza trasversale di uno strato calcolate da un metodo.</summary>
  Public NotInheritable Class DatiTr
    Private m_mc As Geo.MCalPaloTr
    Private m_ncu, m_ncd, m_i0, m_i1 As Integer
    Private m_plc(,) As Double
    Private m_trc() As Double

    Friend Sub New(ByVal mc As Geo.MCalPaloTr, ByVal ncu As Integer, ByVal ncd As Integer, ByVal i0 As Integer, ByVal i1 As Integer)
      m_mc = mc
      m_ncu = ncu
      m_ncd = ncd
      m_i0 = i0
      m_i1 = i1
      ' Same layout as DatiQs: rows are curves, columns are quotes offset by i0.
      ReDim m_plc(ncu + ncd - 1, i1 - i0), m_trc(ncu + ncd - 1)
      IndiceCuC = -1
      CoeffCuCProve = 1.0
      CoeffCuCPalo = 1.0
    End Sub

    Public ReadOnly Property Metodo As Geo.MCalPaloTr
      Get
        Return m_mc
      End Get
    End Property

    Public ReadOnly Property CuNumero As Integer
      Get
        Return m_ncu
      End Get
    End Property

    Public ReadOnly Property CdNumero As Integer
      Get
        Return m_ncd
      End Get
    End Property

    Public ReadOnly Property QcIndice0 As Integer
      Get
        Return m_i0
      End Get
    End Property

    Public ReadOnly Property QcIndice1 As Integer
      Get
        Return m_i1
      End Get
    End Property

    ''' <summary>Resistenza trasversale per unità di superficie della curva k alla quota iqc.</summary>
    Public Property QcPlc(ByVal k As Integer, ByVal iqc As Integer) As Double
      Get
        Return m_plc(k, iqc - m_i0)
      End Get
      Set(ByVal value As Double)
        ' The same absolute-to-relative quote mapping as QcFsc in DatiQs.
        m_plc(k, iqc - m_i0) = value
      End Set
    End Property

    Public ReadOnly Property QcPlc(ByVal iqc As Integer) As Double
      Get
        If IndiceCuC < 0 Then Return 0.0
        Return m_plc(IndiceCuC, iqc - m_i0)
      End Get
    End Property

    Public Property Trc(ByVal k As Integer) As Double
      Get
        Return m_trc(k)
      End Get
      Set(ByVal value As Double)
        m_trc(k) = value
      End Set
    End Property

    Public ReadOnly Property Trc As Double
      Get
        If IndiceCuC < 0 Then Return 0.0
        Return m_trc(IndiceCuC)
      End Get
    End Property

    Public Property IndiceCuC As Integer
    Public Property CoeffCuCProve As Double
    Public Property CoeffCuCPalo As Double

    Public ReadOnly Property CoeffCuC As Double
      Get
        Return CoeffCuCProve * CoeffCuCPalo
      End Get
    End Property

    ''' <summary>
    ''' Keeps the method, the counts, IndiceCuC and the coefficients, as AzzeraPortate does in the
    ''' other classes.
    ''' </summary>
    Public Sub AzzeraResistenze()
      Array.Clear(m_plc, 0, m_plc.Length)
      Array.Clear(m_trc, 0, m_trc.Length)
    End Sub
  End Class

  ''' <summary>Modulo di reazione orizzontale di uno strato calcolato da un metodo.</summary>
  Public NotInheritable Class DatiKs
    Private m_mc As Geo.MCalPaloKs
    Private m_i0, m_i1 As Integer
    Private m_kso() As Double

    Friend Sub New(ByVal mc As Geo.MCalPaloKs, ByVal i0 As Integer, ByVal i1 As Integer)
      m_mc = mc
      m_i0 = i0
      m_i1 = i1
      ' One value per quote of the tract, with no curve dimension. KsAggiungi only creates this
      ' class for a non-empty tract.
      ReDim m_kso(i1 - i0)
    End Sub

    Public ReadOnly Property Metodo As Geo.MCalPaloKs
      Get
        Return m_mc
      End Get
    End Property

    Public ReadOnly Property QcIndice0 As Integer
      Get
        Return m_i0
      End Get
    End Property

    Public ReadOnly Property QcIndice1 As Integer
      Get
        Return m_i1
      End Get
    End Property

    ''' <summary>Modulo di reazione orizzontale alla quota iqc.</summary>
    Public Property QcKso(ByVal iqc As Integer) As Double
      Get
        ' iqc is absolute and is shifted by the first quote of the tract.
        Return m_kso(iqc - m_i0)
      End Get
      Set(ByVal value As Double)
        m_kso(iqc - m_i0) = value
      End Set
    End Property

    ''' <summary>Modulo di reazione orizzontale medio nello strato.</summary>
    Public Property KsoMed As Double
  End Class

#End Region

  Private m_dp As GeoDatiPalo
  ''' <summary>
  ''' One list of method results per stratum; m_qsl holds the index of the last entry added for each
  ''' stratum.
  ''' </summary>
  Private m_qs() As List(Of DatiQs)
  Private m_qsl() As Integer
  ''' <summary>
  ''' The base has a single list and m_qbl as its last-added index. m_qa and m_qal repeat that
  ''' layout once per annular enlargement.
  ''' </summary>
  Private m_qb As New List(Of DatiQb)
  Private m_qbl As Integer = -1
  Private m_qa() As List(Of DatiQb)
  Private m_qal() As Integer
  Private m_tr() As List(Of DatiTr)
  Private m_trl() As Integer
  Private m_ks() As List(Of DatiKs)
  Private m_ksl() As Integer
  ''' <summary>
  ''' First and last quote of the shaft inside each stratum; (0, -1) when the stratum is not
  ''' crossed.
  ''' </summary>
  Private m_st0(), m_st1() As Integer
  ''' <summary>
  ''' Per-stratum design results, indexed by stratum. The arrays on the next two lines are indexed
  ''' by enlargement and by quote.
  ''' </summary>
  Private m_qscp(), m_qstp(), m_sdcp(), m_sdtp(), m_trcp(), m_ksom() As Double
  Private m_plaac(), m_qaac(), m_sdaac() As Double
  Private m_fsc(), m_fst(), m_plcq(), m_kso() As Double

  Friend Sub New(ByVal dp As GeoDatiPalo)
    m_dp = dp
    ' All sizes come from the current Valori. A count of 0 gives ReDim to -1, which produces empty
    ' arrays.
    Dim nst As Integer = dp.Valori.StNumero
    Dim naa As Integer = dp.Valori.QaacNumero
    Dim nqc As Integer = dp.Valori.QcNumero
    ReDim m_qsl(nst - 1), m_trl(nst - 1), m_ksl(nst - 1), m_st0(nst - 1), m_st1(nst - 1)
    ReDim m_qscp(nst - 1), m_qstp(nst - 1), m_sdcp(nst - 1), m_sdtp(nst - 1), m_trcp(nst - 1), m_ksom(nst - 1)
    ReDim m_qa(naa - 1), m_qal(naa - 1), m_plaac(naa - 1), m_qaac(naa - 1), m_sdaac(naa - 1)
    ReDim m_fsc(nqc - 1), m_fst(nqc - 1), m_plcq(nqc - 1), m_kso(nqc - 1)
    Dim qsl(nst - 1) As List(Of DatiQs)
    ReDim m_tr(nst - 1), m_ks(nst - 1)
    For i As Integer = 0 To nst - 1
      qsl(i) = New List(Of DatiQs)
      m_tr(i) = New List(Of DatiTr)
      m_ks(i) = New List(Of DatiKs)
      ' -1 marks that no method has been added yet for this stratum.
      m_qsl(i) = -1 : m_trl(i) = -1 : m_ksl(i) = -1
      ' Tratto del fusto nello strato; vuoto (0, -1) se lo strato non è attraversato.
      If Not dp.StIndiciPaloFusto(i, m_st0(i), m_st1(i)) Then
        ' The empty pair makes the m_st1 < m_st0 test in QsAggiungi, TrAggiungi and KsAggiungi
        ' reject the stratum.
        m_st0(i) = 0
        m_st1(i) = -1
      End If
    Next
    ' From here on, each stratum has its own empty list.
    m_qs = qsl
    For i As Integer = 0 To naa - 1
      m_qa(i) = New List(Of DatiQb)
      m_qal(i) = -1
    Next
  End Sub

  ' Posizione del metodo nell'elenco, -1 se assente.
  Private Shared Function Indice(Of T)(ByVal l As List(Of T), ByVal f As Func(Of T, Boolean)) As Integer
    ' A linear scan that returns the first match, so with duplicate methods only the earliest
    ' entry is found.
    For i As Integer = 0 To l.Count - 1
      If f(l(i)) Then Return i
    Next
    Return -1
  End Function

  ' Sostituisce la voce dello stesso metodo o, se non c'è o se dup è vero, aggiunge la nuova in coda.
  Private Shared Function Inserisci(Of T)(ByVal l As List(Of T), ByVal d As T, ByVal i As Integer, ByVal dup As Boolean) As Integer
    ' An existing entry is overwritten in place, and its curves are lost. With dup True or no
    ' match, the new entry is appended, so one method can appear several times.
    If i >= 0 AndAlso Not dup Then
      l(i) = d
      Return i
    End If
    l.Add(d)
    Return l.Count - 1
  End Function

#Region "Tratti del fusto"

  ''' <summary>Prima quota di calcolo del fusto nello strato ist (0 se non è attraversato).</summary>
  Public ReadOnly Property StQc0(ByVal ist As Integer) As Integer
    Get
      Return m_st0(ist)
    End Get
  End Property

  ''' <summary>Ultima quota di calcolo del fusto nello strato ist (-1 se non è attraversato).</summary>
  Public ReadOnly Property StQc1(ByVal ist As Integer) As Integer
    Get
      Return m_st1(ist)
    End Get
  End Property

#End Region

#Region "Portata laterale"

  ''' <summary>
  ''' Aggiunge le curve del metodo mc per lo strato ist (ncu calcolate, ncd medie) sul tratto del
  ''' fusto nello strato; sostituisce quelle già presenti dello stesso metodo se dup è falso.
  ''' Restituisce l'indice delle curve, -1 se lo strato non è attraversato dal palo.
  ''' </summary>
  Public Function QsAggiungi(ByVal ist As Integer, ByVal mc As Geo.MCalPaloQs, ByVal ncu As Integer, ByVal ncd As Integer, ByVal dup As Boolean) As Integer
    ' An uncrossed stratum or an empty curve count returns -1 without changing QsUltimo.
    If m_st1(ist) < m_st0(ist) OrElse ncu + ncd <= 0 Then Return -1
    Dim d As New DatiQs(mc, ncu, ncd, m_st0(ist), m_st1(ist))
    ' For example, with list [A, B], adding B with dup False replaces index 1 and returns 1; with
    ' dup True it appends at index 2.
    m_qsl(ist) = Inserisci(m_qs(ist), d, QsIndice(ist, mc), dup)
    Return m_qsl(ist)
  End Function

  Public Function QsIndice(ByVal ist As Integer, ByVal mc As Geo.MCalPaloQs) As Integer
    Return Indice(m_qs(ist), Function(d) d.Metodo = mc)
  End Function

  Public ReadOnly Property QsDatiNumero(ByVal ist As Integer) As Integer
    Get
      Return m_qs(ist).Count
    End Get
  End Property

  Public ReadOnly Property QsDati(ByVal ist As Integer, ByVal i As Integer) As DatiQs
    Get
      ' i must be below QsDatiNumero(ist).
      Return m_qs(ist)(i)
    End Get
  End Property

  ''' <summary>Indice delle ultime curve aggiunte per lo strato ist.</summary>
  Friend ReadOnly Property QsUltimo(ByVal ist As Integer) As Integer
    Get
      ' Lets other code in the assembly reach the entry just added without searching by method.
      Return m_qsl(ist)
    End Get
  End Property

  Public Property QscParz(ByVal ist As Integer) As Double
    Get
      Return m_qscp(ist)
    End Get
    Set(ByVal value As Double)
      m_qscp(ist) = value
    End Set
  End Property

  Public Property QstParz(ByVal ist As Integer) As Double
    Get
      Return m_qstp(ist)
    End Get
    Set(ByVal value As Double)
      m_qstp(ist) = value
    End Set
  End Property

  Public Property QsSDcParz(ByVal ist As Integer) As Double
    Get
      Return m_sdcp(ist)
    End Get
    Set(ByVal value As Double)
      m_sdcp(ist) = value
    End Set
  End Property

  Public Property QsSDtParz(ByVal ist As Integer) As Double
    Get
      Return m_sdtp(ist)
    End Get
    Set(ByVal value As Double)
      m_sdtp(ist) = value
    End Set
  End Property

  ''' <summary>Attrito laterale unitario di calcolo in compressione alla quota iqc.</summary>
  Public Property QcFsc(ByVal iqc As Integer) As Double
    Get
      ' Indexed by absolute quote over all QcNumero quotes, unlike the per-tract arrays inside
      ' DatiQs.
      Return m_fsc(iqc)
    End Get
    Set(ByVal value As Double)
      m_fsc(iqc) = value
    End Set
  End Property

  Public Property QcFst(ByVal iqc As Integer) As Double
    Get
      Return m_fst(iqc)
    End Get
    Set(ByVal value As Double)
      m_fst(iqc) = value
    End Set
  End Property

#End Region

#Region "Portata di base"

  ''' <summary>
  ''' Aggiunge le curve del metodo mc per la base (ncu calcolate, ncd medie); sostituisce quelle
  ''' già presenti dello stesso metodo se dup è falso.
  ''' </summary>
  Public Function QbAggiungi(ByVal mc As Geo.MCalPaloQb, ByVal ncu As Integer, ByVal ncd As Integer, ByVal dup As Boolean) As Integer
    ' The base has no tract check; only the curve count is validated.
    If ncu + ncd <= 0 Then Return -1
    ' New curves start with IndiceCuC -1 and neutral coefficients.
    m_qbl = Inserisci(m_qb, New DatiQb(mc, ncu, ncd), QbIndice(mc), dup)
    Return m_qbl
  End Function

  Public Function QbIndice(ByVal mc As Geo.MCalPaloQb) As Integer
    Return Indice(m_qb, Function(d) d.Metodo = mc)
  End Function

  Public ReadOnly Property QbDatiNumero As Integer
    Get
      Return m_qb.Count
    End Get
  End Property

  Public ReadOnly Property QbDati(ByVal i As Integer) As DatiQb
    Get
      Return m_qb(i)
    End Get
  End Property

  Friend ReadOnly Property QbUltimo As Integer
    Get
      Return m_qbl
    End Get
  End Property

  ''' <summary>Portata laterale di calcolo nella zona della base.</summary>
  Public Property Plc As Double
  ''' <summary>Portata di base di calcolo.</summary>
  Public Property Qbc As Double
  ''' <summary>Spostamento di mobilitazione (s/D) della portata di base di calcolo.</summary>
  Public Property QbSDc As Double

#End Region

#Region "Allargamenti anulari"

  Public Function QaacAggiungi(ByVal iaac As Integer, ByVal mc As Geo.MCalPaloQb, ByVal ncu As Integer, ByVal ncd As Integer, ByVal dup As Boolean) As Integer
    If ncu + ncd <= 0 Then Return -1
    ' Same replace-or-append rule as the base, kept separately for each enlargement iaac.
    m_qal(iaac) = Inserisci(m_qa(iaac), New DatiQb(mc, ncu, ncd), QaacIndice(iaac, mc), dup)
    Return m_qal(iaac)
  End Function

  Public Function QaacIndice(ByVal iaac As Integer, ByVal mc As Geo.MCalPaloQb) As Integer
    Return Indice(m_qa(iaac), Function(d) d.Metodo = mc)
  End Function

  Public ReadOnly Property QaacDatiNumero(ByVal iaac As Integer) As Integer
    Get
      Return m_qa(iaac).Count
    End Get
  End Property

  Public ReadOnly Property QaacDati(ByVal iaac As Integer, ByVal i As Integer) As DatiQb
    Get
      Return m_qa(iaac)(i)
    End Get
  End Property

  Friend ReadOnly Property QaacUltimo(ByVal iaac As Integer) As Integer
    Get
      Return m_qal(iaac)
    End Get
  End Property

  Public Property PlaacParz(ByVal iaac As Integer) As Double
    Get
      Return m_plaac(iaac)
    End Get
    Set(ByVal value As Double)
      m_plaac(iaac) = value
    End Set
  End Property

  Public Property QaacParz(ByVal iaac As Integer) As Double
    Get
      Return m_qaac(iaac)
    End Get
    Set(ByVal value As Double)
      m_qaac(iaac) = value
    End Set
  End Property

  Public Property QaacSDcParz(ByVal iaac As Integer) As Double
    Get
      Return m_sdaac(iaac)
    End Get
    Set(ByVal value As Double)
      m_sdaac(iaac) = value
    End Set
  End Property

#End Region

#Region "Resistenza trasversale"

  Public Function TrAggiungi(ByVal ist As Integer, ByVal mc As Geo.MCalPaloTr, ByVal ncu As Integer, ByVal ncd As Integer, ByVal dup As Boolean) As Integer
    ' Rejects uncrossed strata and empty curve counts before building the per-quote matrix.
    If m_st1(ist) < m_st0(ist) OrElse ncu + ncd <= 0 Then Return -1
    m_trl(ist) = Inserisci(m_tr(ist), New DatiTr(mc, ncu, ncd, m_st0(ist), m_st1(ist)), TrIndice(ist, mc), dup)
    Return m_trl(ist)
  End Function

  Public Function TrIndice(ByVal ist As Integer, ByVal mc As Geo.MCalPaloTr) As Integer
    Return Indice(m_tr(ist), Function(d) d.Metodo = mc)
  End Function

  Public ReadOnly Property TrDatiNumero(ByVal ist As Integer) As Integer
    Get
      Return m_tr(ist).Count
    End Get
  End Property

  Public ReadOnly Property TrDati(ByVal ist As Integer, ByVal i As Integer) As DatiTr
    Get
      Return m_tr(ist)(i)
    End Get
  End Property

  Friend ReadOnly Property TrUltimo(ByVal ist As Integer) As Integer
    Get
      Return m_trl(ist)
    End Get
  End Property

  Public Property TrcParz(ByVal ist As Integer) As Double
    Get
      Return m_trcp(ist)
    End Get
    Set(ByVal value As Double)
      m_trcp(ist) = value
    End Set
  End Property

  ''' <summary>Resistenza trasversale di calcolo per unità di superficie alla quota iqc.</summary>
  Public Property QcPlc(ByVal iqc As Integer) As Double
    Get
      Return m_plcq(iqc)
    End Get
    Set(ByVal value As Double)
      m_plcq(iqc) = value
    End Set
  End Property

#End Region

#Region "Modulo di reazione orizzontale"

  Public Function KsAggiungi(ByVal ist As Integer, ByVal mc As Geo.MCalPaloKs, ByVal dup As Boolean) As Integer
    ' Only the tract is checked, because DatiKs has no curve counts.
    If m_st1(ist) < m_st0(ist) Then Return -1
    ' A replaced entry loses its KsoMed and all values per quote.
    m_ksl(ist) = Inserisci(m_ks(ist), New DatiKs(mc, m_st0(ist), m_st1(ist)), KsIndice(ist, mc), dup)
    Return m_ksl(ist)
  End Function

  Public Function KsIndice(ByVal ist As Integer, ByVal mc As Geo.MCalPaloKs) As Integer
    Return Indice(m_ks(ist), Function(d) d.Metodo = mc)
  End Function

  Public ReadOnly Property KsDatiNumero(ByVal ist As Integer) As Integer
    Get
      Return m_ks(ist).Count
    End Get
  End Property

  Public ReadOnly Property KsDati(ByVal ist As Integer, ByVal i As Integer) As DatiKs
    Get
      Return m_ks(ist)(i)
    End Get
  End Property

  Friend ReadOnly Property KsUltimo(ByVal ist As Integer) As Integer
    Get
      Return m_ksl(ist)
    End Get
  End Property

  Public Property KsoMed(ByVal ist As Integer) As Double
    Get
      ' Per-stratum design value, separate from the KsoMed of each DatiKs entry.
      Return m_ksom(ist)
    End Get
    Set(ByVal value As Double)
      m_ksom(ist) = value
    End Set
  End Property

  Public Property QcKso(ByVal iqc As Integer) As Double
    Get
      ' Indexed by absolute quote over the whole shaft.
      Return m_kso(iqc)
    End Get
    Set(ByVal value As Double)
      m_kso(iqc) = value
    End Set
  End Property

#End Region

End Class

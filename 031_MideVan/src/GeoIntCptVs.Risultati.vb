Partial Public NotInheritable Class GeoIntCptVs

  ''' <summary>Analisi correlazione qc-Vs di una o più prove CPT/CPTU per una determinata compagna geognostica.</summary>
  <Serializable()> _
  Partial Public NotInheritable Class Risultati
    Implements System.ICloneable
    Implements MideVan.IXmlConvertibile

#Region " Costruttori "

    ''' <summary>Nuova struttura risultati di analisi di una o più prove CPT/CPTU</summary>
    Public Sub New()
      ' The statistics object is created here, so a new instance never starts with Nothing in
      ' it.
      m_n = 0
      m_rs92_a = False
      m_rs92_qc = 0
      m_rs92_ind = New StatIndici
      m_rs92_k05 = 0
      m_rs92_k95 = 0
    End Sub

    ''' <summary>Duplicazione</summary>
    Public Sub New(ByVal o As GeoIntCptVs.Risultati)
      m_n = o.m_n
      m_rs92_a = o.m_rs92_a
      m_rs92_qc = o.m_rs92_qc
      ' The statistics are rebuilt through the StatIndici constructor rather than by assigning
      ' the reference.
      m_rs92_ind = New StatIndici(o.m_rs92_ind)
      m_rs92_k05 = o.m_rs92_k05
      m_rs92_k95 = o.m_rs92_k95
    End Sub

#End Region

#Region " Proprietà "

    ''' <summary>Numero di valori utilizzati per gli indici statistici</summary>
    Public Property Numerosita() As Integer
      Get
        Return m_n
      End Get
      Set(ByVal value As Integer)
        m_n = value
      End Set
    End Property

    ''' <summary>La correlazione è attiva nei calcoli?</summary>
    Public Property RixStokoe92Attivo() As Boolean
      Get
        Return m_rs92_a
      End Get
      Set(ByVal value As Boolean)
        m_rs92_a = value
      End Set
    End Property
    ''' <summary>Correlazione Rix&amp;Stokoe, 1992</summary>
    Public Property RixStokoe92Qc() As Double
      Get
        Return m_rs92_qc
      End Get
      Set(ByVal value As Double)
        m_rs92_qc = value
      End Set
    End Property

    ''' <summary>Correlazione Rix&amp;Stokoe, 1992, indici statistici</summary>
    Public Property RixStokoe92IndiciStatistici() As StatIndici
      Get
        Return m_rs92_ind
      End Get
      Set(ByVal value As StatIndici)
        m_rs92_ind = value
      End Set
    End Property
    ''' <summary>Correlazione Rix&amp;Stokoe, 1992, valore caratteristico 05% frattile </summary>
    Public Property RixStokoe92Caratteristico05() As Double
      Get
        Return m_rs92_k05
      End Get
      Set(ByVal value As Double)
        m_rs92_k05 = value
      End Set
    End Property
    ''' <summary>Correlazione Rix&amp;Stokoe, 1992, valore caratteristico 95% frattile </summary>
    Public Property RixStokoe92Caratteristico95() As Double
      Get
        Return m_rs92_k95
      End Get
      Set(ByVal value As Double)
        m_rs92_k95 = value
      End Set
    End Property

#End Region

#Region " Metodi "

    ''' <summary>La correlazione Vs è attiva?</summary>
    Public Function Attivo(ByVal m As Geo.CptCorrelazioneVs) As Boolean
      Select Case m
        Case Geo.CptCorrelazioneVs.RixStokoe92 : Return m_rs92_a
        ' Nothing converts to False for any other method.
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>Elenco di tutti i metodi di calcolo attivi</summary>
    Public Function ElencoMetodiAttivi() As Geo.CptCorrelazioneVs()
      Dim l As New List(Of Geo.CptCorrelazioneVs)
      If m_rs92_a Then l.Add(Geo.CptCorrelazioneVs.RixStokoe92)
      Return l.ToArray
    End Function

    ''' <summary>Resistenza corretta per il metodo indicato</summary>
    Public Function Qc(ByVal m As Geo.CptCorrelazioneVs) As Double
      Select Case m
        Case Geo.CptCorrelazioneVs.RixStokoe92 : Return m_rs92_qc
        ' Nothing converts to 0 for any other method.
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>Indici statistici per un dato metodo di calcolo</summary>
    Public Function IndiciStatistici(ByVal m As Geo.CptCorrelazioneVs) As StatIndici
      Select Case m
        Case Geo.CptCorrelazioneVs.RixStokoe92 : Return m_rs92_ind
        ' For any other method this returns Nothing, so callers that go on to IndiciPosizione
        ' must pass a handled method.
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>Valore caratteristico 05% frattile (per un dato metodo di calcolo)</summary>
    Public Function Caratteristico05(ByVal m As Geo.CptCorrelazioneVs) As Double
      Select Case m
        Case Geo.CptCorrelazioneVs.RixStokoe92 : Return m_rs92_k05
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>Valore caratteristico 95% frattile (per un dato metodo di calcolo)</summary>
    Public Function Caratteristico95(ByVal m As Geo.CptCorrelazioneVs) As Double
      Select Case m
        Case Geo.CptCorrelazioneVs.RixStokoe92 : Return m_rs92_k95
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>Valore caratteristico 05% frattile (risultante da tutti i metodi)</summary>
    ''' <param name="msv">Metodo di scelta tra i valori prodotti dai vari metodi</param>
    Public Function Caratteristico05(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
      ' PiuSevero takes the lowest k05, Medio takes the mean across the correlations; any other
      ' choice gives 0.
      Select Case msv
        Case GeoInterpretazione.MetodoSceltaValore.PiuSevero : Return Caratteristico05Min()
        Case GeoInterpretazione.MetodoSceltaValore.Medio : Return Caratteristico05Med()
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>Valore caratteristico 95% frattile (risultante da tutti i metodi)</summary>
    ''' <param name="msv">Metodo di scelta tra i valori prodotti dai vari metodi</param>
    Public Function Caratteristico95(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
      Select Case msv
        ' For the 95% value the more severe choice is the highest one.
        Case GeoInterpretazione.MetodoSceltaValore.PiuSevero : Return Caratteristico95Max()
        Case GeoInterpretazione.MetodoSceltaValore.Medio : Return Caratteristico95Med()
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>Media aritmetica (risultante da tutti i metodi)</summary>
    ''' <param name="msv">Metodo di scelta tra i valori prodotti dai vari metodi</param>
    Public Function MediaAritmetica(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
      Select Case msv
        ' For the mean the more severe choice is the lowest one.
        Case GeoInterpretazione.MetodoSceltaValore.PiuSevero : Return MediaAritmeticaMin()
        Case GeoInterpretazione.MetodoSceltaValore.Medio : Return MediaAritmeticaMed()
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>Valore caratteristico 05% frattile (considerando tutti i metodi attivi che contribuiscono a generare il risultato)</summary>
    ''' <remarks>Per questo valore si sceglie il più cautelativo</remarks>
    Private Function Caratteristico05Min() As Double
      ' A nullable value lets the first correlation seed the minimum without a sentinel, e.g.
      ' k05 of 180 and 210 gives 180; no active correlation gives 0.
      Dim val As Double?, mv() As Geo.CptCorrelazioneVs
      val = Nothing
      mv = ElencoMetodiAttivi()
      For i As Integer = 0 To mv.Length - 1
        If Attivo(mv(i)) Then
          If val Is Nothing Then
            val = Caratteristico05(mv(i))
          Else
            val = Math.Min(val.Value, Caratteristico05(mv(i)))
          End If
        End If

      Next
      If val Is Nothing Then Return 0
      Return val
    End Function

    ''' <summary>Valore caratteristico 05% frattile (considerando tutti i metodi attivi che contribuiscono a generare il risultato)</summary>
    ''' <remarks>Per questo valore si sceglie il valore medio tra tutti i metodi</remarks>
    Private Function Caratteristico05Med() As Double
      Dim val As Double, mv() As Geo.CptCorrelazioneVs
      val = 0
      mv = ElencoMetodiAttivi()
      ' The sum is divided by the number of active correlations, e.g. 180 and 210 give 195; none
      ' gives 0.
      For i As Integer = 0 To mv.Length - 1
        If Attivo(mv(i)) Then
          val += Caratteristico05(mv(i))
        End If
      Next
      If mv.Length <= 0 Then Return 0
      Return val / mv.Length
    End Function

    ''' <summary>Valore caratteristico 95% frattile (considerando tutti i metodi attivi che contribuiscono a generare il risultato)</summary>
    ''' <remarks>Per questo valore si sceglie il più cautelativo</remarks>
    Private Function Caratteristico95Max() As Double
      Dim val As Double?, mv() As Geo.CptCorrelazioneVs
      val = Nothing
      mv = ElencoMetodiAttivi()
      ' Same pattern as the minimum, but keeps the largest value, e.g. 320 and 290 give 320.
      For i As Integer = 0 To mv.Length - 1
        If Attivo(mv(i)) Then
          If val Is Nothing Then
            val = Caratteristico95(mv(i))
          Else
            val = Math.Max(val.Value, Caratteristico95(mv(i)))
          End If
        End If
      Next
      If val Is Nothing Then Return 0
      Return val
    End Function

    ''' <summary>Valore caratteristico 95% frattile (considerando tutti i metodi attivi che contribuiscono a generare il risultato)</summary>
    ''' <remarks>Per questo valore si sceglie il valore medio tra tutti i metodi</remarks>
    Private Function Caratteristico95Med() As Double
      Dim val As Double, mv() As Geo.CptCorrelazioneVs
      val = 0
      mv = ElencoMetodiAttivi()
      For i As Integer = 0 To mv.Length - 1
        If Attivo(mv(i)) Then
          val += Caratteristico95(mv(i))
        End If
      Next
      If mv.Length <= 0 Then Return 0
      Return val / mv.Length
    End Function

    ''' <summary>Media aritmetica (considerando tutti i metodi attivi che contribuiscono a generare il risultato)</summary>
    ''' <remarks>Per questo valore si sceglie il più cautelativo</remarks>
    Private Function MediaAritmeticaMin() As Double
      Dim val As Double?, mv() As Geo.CptCorrelazioneVs
      val = Nothing
      mv = ElencoMetodiAttivi()
      ' Uses the arithmetic mean of Vs from each correlation's statistics, keeping the lowest.
      For i As Integer = 0 To mv.Length - 1
        If Attivo(mv(i)) Then
          If val Is Nothing Then
            val = IndiciStatistici(mv(i)).IndiciPosizione.MediaAritmetica
          Else
            val = Math.Min(val.Value, IndiciStatistici(mv(i)).IndiciPosizione.MediaAritmetica)
          End If
        End If
      Next
      If val Is Nothing Then Return 0
      Return val
    End Function

    ''' <summary>Media aritmetica (considerando tutti i metodi attivi che contribuiscono a generare il risultato)</summary>
    ''' <remarks>Per questo valore si sceglie il valore medio tra tutti i metodi</remarks>
    Private Function MediaAritmeticaMed() As Double
      Dim val As Double, mv() As Geo.CptCorrelazioneVs
      val = 0
      mv = ElencoMetodiAttivi()
      For i As Integer = 0 To mv.Length - 1
        If Attivo(mv(i)) Then
          val += IndiciStatistici(mv(i)).IndiciPosizione.MediaAritmetica
        End If
      Next
      If mv.Length <= 0 Then Return 0
      Return val / mv.Length
    End Function

    ''' <summary>Duplicazione</summary>
    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
      Return Clone()
    End Function

    ''' <summary>Duplicazione</summary>
    Public Function Clone() As GeoIntCptVs.Risultati
      ' MemberwiseClone copies the numeric fields; the statistics are then rebuilt so they are
      ' not the same reference as the source's.
      Dim o As GeoIntCptVs.Risultati = CType(MemberwiseClone(), GeoIntCptVs.Risultati)
      o.m_rs92_ind = New StatIndici(m_rs92_ind)
      Return o
    End Function

    ''' <summary>Confronto</summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If obj Is Nothing Then Return False
      If Not TypeOf obj Is GeoIntCptVs.Risultati Then Return False
      Dim o As GeoIntCptVs.Risultati = CType(obj, GeoIntCptVs.Risultati)
      If m_n <> o.m_n Then Return False
      If m_rs92_a <> o.m_rs92_a Then Return False
      ' Doubles are compared exactly, so values that differ only by rounding count as different.
      If m_rs92_qc <> o.m_rs92_qc Then Return False
      ' Object.Equals also covers Nothing on either side.
      If Not Object.Equals(m_rs92_ind, o.m_rs92_ind) Then Return False
      If m_rs92_k05 <> o.m_rs92_k05 Then Return False
      If m_rs92_k95 <> o.m_rs92_k95 Then Return False
      Return True
    End Function

    ''' <summary>Uguaglianza</summary>
    Public Shared Operator =(ByVal a As GeoIntCptVs.Risultati, ByVal b As GeoIntCptVs.Risultati) As Boolean
      ' A Nothing left operand equals only a Nothing right operand.
      If a Is Nothing Then Return b Is Nothing
      Return a.Equals(b)
    End Operator

    ''' <summary>Disuguaglianza</summary>
    Public Shared Operator <>(ByVal a As GeoIntCptVs.Risultati, ByVal b As GeoIntCptVs.Risultati) As Boolean
      Return Not (a = b)
    End Operator

#End Region

  End Class

End Class

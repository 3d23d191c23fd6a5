Option Strict On
Option Explicit On

Imports System.Xml
Imports System.Text
Imports System.Collections.Generic



''' <summary>
''' Inserimento del metodo di calcolo della resistenza trasversale in un palo.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloInsMetTr
  Implements ICloneable
  Implements IErrAutoDiagnosi
  Implements IXmlConvertibile
  '
  ''' <summary>
  ''' Metodi di calcolo resistenza.
  ''' </summary>
  Public Enum MetCalResistenza
    Media = 0              ' media di tutti i risultati.
    MediaPesata = 1        ' media pesata dei risultati.
    Minima = 2             ' valore minimo.
    Massima = 3            ' valore massimo.
  End Enum
  '
  ''' <summary>Metodo associato.</summary>
  Private m_mc As MetCalResistenza
  ''' <summary>Attivazione dei metodi di calcolo.</summary>
  Private m_mat As MetAttivi
  ''' <summary>Coefficienti dei metodi di calcolo.</summary>
  Private m_mco As MetCoefficienti
  '
  ''' <summary>Metodo di calcolo assegnato.</summary>
  Private m_pl_asseg As GeoPaloMetTrAssegnato
  ''' <summary>Metodo di calcolo coesivo.</summary>
  Private m_pl_coesi As GeoPaloMetTrCoesivo
  ''' <summary>Metodo di calcolo Brinch Hansen.</summary>
  Private m_pl_brhan As GeoPaloMetTrBrinchHansen
  ''' <summary>Metodo di calcolo Broms.</summary>
  Private m_pl_broms As GeoPaloMetTrBroms
  '
  ''' <summary>
  ''' Inizializza il nuovo oggetto.
  ''' </summary>
  Public Sub New()
    ' inizializzazione di default.
    m_mc = MetCalResistenza.Media
    ' All four method objects are created even when inactive, so switching a method on never finds
    ' it missing.
    m_mat = New MetAttivi()
    m_mco = New MetCoefficienti()
    m_pl_asseg = New GeoPaloMetTrAssegnato()
    m_pl_coesi = New GeoPaloMetTrCoesivo()
    m_pl_brhan = New GeoPaloMetTrBrinchHansen()
    m_pl_broms = New GeoPaloMetTrBroms()
  End Sub
  ''' <summary>
  ''' Crea una copia dell'oggetto.
  ''' </summary>
  ''' <param name="m">Oggetto da copiare.</param>
  Public Sub New(ByVal m As GeoPaloInsMetTr)
    '
    m_mc = m.m_mc
    ' The copy constructor copies every part through its own copy constructor, so Clone does not
    ' share the activation, coefficient or method objects with the source.
    m_mat = New MetAttivi(m.m_mat)
    m_mco = New MetCoefficienti(m.m_mco)
    '
    m_pl_asseg = New GeoPaloMetTrAssegnato(m.m_pl_asseg)
    m_pl_coesi = New GeoPaloMetTrCoesivo(m.m_pl_coesi)
    m_pl_brhan = New GeoPaloMetTrBrinchHansen(m.m_pl_brhan)
    m_pl_broms = New GeoPaloMetTrBroms(m.m_pl_broms)
    '
  End Sub

  '
  ' metodi di calcolo ---------------------------------------------------------
  '
  ''' <summary>
  ''' Metodo utilizzato per il calcolo della resistenza.
  ''' </summary>
  Public Property Metodo() As MetCalResistenza
    Get
      Return m_mc
    End Get
    Set(ByVal value As MetCalResistenza)
      m_mc = value
    End Set
  End Property
  '
  ' metodo di calcolo assegnato.
  '
  ''' <summary>
  ''' Dati associati al metodo di calcolo assegnato.
  ''' </summary>
  Public Property MetAssegnatoDati() As GeoPaloMetTrAssegnato
    Get
      Return m_pl_asseg
    End Get
    Set(ByVal value As GeoPaloMetTrAssegnato)
      m_pl_asseg = value
    End Set
  End Property
  ''' <summary>
  ''' Indica se il metodo di calcolo assegnato risulta attivato.
  ''' </summary>
  Public Property MetAssegnatoAttivo() As Boolean
    Get
      Return m_mat.MetAssegnatoAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetAssegnatoAttivo = value
    End Set
  End Property
  ''' <summary>
  ''' Coefficiente del metodo di calcolo assegnato.
  ''' </summary>
  Public Property MetAssegnatoCoef() As Double
    Get
      Return m_mco.MetAssegnatoCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetAssegnatoCoef = value
    End Set
  End Property
  '
  ' metodo di calcolo coesivo.
  '
  ''' <summary>
  ''' Dati associati al metodo di calcolo coesivo.
  ''' </summary>
  Public Property MetCoesivoDati() As GeoPaloMetTrCoesivo
    Get
      Return m_pl_coesi
    End Get
    Set(ByVal value As GeoPaloMetTrCoesivo)
      m_pl_coesi = value
    End Set
  End Property
  ''' <summary>
  ''' Indica se il metodo di calcolo coesivo risulta attivato.
  ''' </summary>
  Public Property MetCoesivoAttivo() As Boolean
    Get
      Return m_mat.MetCoesivoAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetCoesivoAttivo = value
    End Set
  End Property
  ''' <summary>
  ''' Coefficiente del metodo di calcolo coesivo.
  ''' </summary>
  Public Property MetCoesivoCoef() As Double
    Get
      Return m_mco.MetCoesivoCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetCoesivoCoef = value
    End Set
  End Property
  '
  ' metodo di calcolo Brinch Hansen.
  '
  ''' <summary>
  ''' Dati associati al metodo di calcolo Brinch Hansen.
  ''' </summary>
  Public Property MetBrinchHansenDati() As GeoPaloMetTrBrinchHansen
    Get
      Return m_pl_brhan
    End Get
    Set(ByVal value As GeoPaloMetTrBrinchHansen)
      m_pl_brhan = value
    End Set
  End Property
  ''' <summary>
  ''' Indica se il metodo di calcolo Brinch Hansen risulta attivato.
  ''' </summary>
  Public Property MetBrinchHansenAttivo() As Boolean
    Get
      Return m_mat.MetBrinchHansenAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetBrinchHansenAttivo = value
    End Set
  End Property
  ''' <summary>
  ''' Coefficiente del metodo di calcolo Brinch Hansen.
  ''' </summary>
  Public Property MetBrinchHansenCoef() As Double
    Get
      Return m_mco.MetBrinchHansenCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetBrinchHansenCoef = value
    End Set
  End Property
  '
  ' metodo di calcolo Broms.
  '
  ''' <summary>
  ''' Dati associati al metodo di calcolo Broms.
  ''' </summary>
  Public Property MetBromsDati() As GeoPaloMetTrBroms
    Get
      Return m_pl_broms
    End Get
    Set(ByVal value As GeoPaloMetTrBroms)
      m_pl_broms = value
    End Set
  End Property
  ''' <summary>
  ''' Indica se il metodo di calcolo Broms risulta attivato.
  ''' </summary>
  Public Property MetBromsAttivo() As Boolean
    Get
      Return m_mat.MetBromsAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetBromsAttivo = value
    End Set
  End Property
  ''' <summary>
  ''' Coefficiente del metodo di calcolo Broms.
  ''' </summary>
  Public Property MetBromsCoef() As Double
    Get
      Return m_mco.MetBromsCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetBromsCoef = value
    End Set
  End Property
  '
  ''' <summary>
  ''' Indica se il metodo m di calcolo della resistenza trasversale risulta attivato.
  ''' </summary>
  Public Function Attivo(ByVal m As Geo.MCalPaloTr) As Boolean
    Return m_mat.Attivo(m)
  End Function
  ''' <summary>
  ''' Coefficiente del metodo m di calcolo della resistenza trasversale.
  ''' </summary>
  Public Function Coefficiente(ByVal m As Geo.MCalPaloTr) As Double
    Return m_mco.Coefficiente(m)
  End Function
  ''' <summary>
  ''' Seleziona il metodo di calcolo della resistenza trasversale.
  ''' </summary>
  ''' <param name="m">Metodo da attivare, disattivare.</param>
  ''' <param name="at">Indica che il metodo deve essere attivato.</param>
  Public Overloads Sub Attiva(ByVal m As Geo.MCalPaloTr, _
                              ByVal at As Boolean)
    m_mat.Attiva(m, at)
  End Sub
  ''' <summary>
  ''' Seleziona il metodo di calcolo della resistenza trasversale.
  ''' </summary>
  ''' <param name="m">Metodo da attivare, disattivare.</param>
  ''' <param name="at">Indica che il metodo deve essere attivato.</param>
  ''' <param name="co">Coefficiente del metodo.</param>
  Public Overloads Sub Attiva(ByVal m As Geo.MCalPaloTr, _
                              ByVal at As Boolean, _
                              ByVal co As Double)
    m_mat.Attiva(m, at)
    ' The coefficient is stored even when at is False, so it is already in place if the method is
    ' switched on later.
    m_mco.Assegna(m, co)
  End Sub
  ''' <summary>
  ''' Attivazione/disattivazione di tutti i metodi di calcolo.
  ''' </summary>
  ''' <param name="at">Indica l'attività/disattività.</param>
  Public Overloads Sub AttivaTutti(ByVal at As Boolean)
    m_mat.AttivaTutti(at)
  End Sub
  ''' <summary>
  ''' Numero di metodi di calcolo della resistenza trasversale laterale attivi.
  ''' </summary>
  Public Function NumeroMetodiAttivi() As Integer
    Return m_mat.NumeroMetodiAttivi()
  End Function
  ''' <summary>
  ''' Elenca i metodi di calcolo della resistenza trasversale laterale risultanti attivi.
  ''' </summary>
  Public Function ElencoMetodiAttivi() As Geo.MCalPaloTr()
    Return m_mat.ElencoMetodiAttivi()
  End Function
  ''' <summary>
  ''' Ritorna i dati associati ad un metodo di calcolo della resistenza 
  ''' trasversale laterale.
  ''' </summary>
  Public Function DatiMetodoTr(ByVal mc As Geo.MCalPaloTr) As GeoPaloMetTr
    Select Case mc
      ' The four known methods always have an object unless a Dati setter assigned Nothing. Any
      ' other value returns Nothing, and callers here dereference the result without checking.
      Case Geo.MCalPaloTr.Assegnato : Return m_pl_asseg
      Case Geo.MCalPaloTr.Coesivo : Return m_pl_coesi
      Case Geo.MCalPaloTr.BrinchHansen : Return m_pl_brhan
      Case Geo.MCalPaloTr.Broms : Return m_pl_broms
      Case Else : Return Nothing
    End Select
  End Function
  '
  '
  ' inserimento ---------------------------------------------------------------
  '
  ''' <summary>
  ''' Calcola la resistenza trasversale laterale.
  ''' </summary>
  ''' <param name="dp">Palo.</param>
  ''' <param name="ist">Strato di riferimento.</param>
  ''' <param name="osic">Opzioni per il calcolo.</param>
  ''' <param name="orel">Opzioni per la relazione.</param>
  ''' <returns>Esito del calcolo.</returns>
  Public Overloads Function CalcolaTr(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                        ByVal osic As GeoPalo.OpzCalcolo, _
                                        ByVal orel As GeoPalo.OpzRelazione) As Boolean
    Return CalcolaTr(dp, ist, osic, orel, Err.PattumieraErroriEsteso)
  End Function
  ''' <summary>
  ''' Calcola la resistenza trasversale laterale.
  ''' </summary>
  ''' <param name="dp">Palo.</param>
  ''' <param name="ist">Strato di riferimento.</param>
  ''' <param name="osic">Opzioni per il calcolo.</param>
  ''' <param name="orel">Opzioni per la relazione.</param>
  ''' <param name="eer">Ascoltatore errori estesi.</param>
  ''' <returns>Esito del calcolo.</returns>
  Public Overloads Function CalcolaTr(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                      ByVal osic As GeoPalo.OpzCalcolo, _
                                      ByVal orel As GeoPalo.OpzRelazione, _
                                      ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim mtob() As Geo.MCalPaloTr
    mtob = ElencoMetodiAttivi()
    ' With no active method the layer's lateral resistance is zeroed. With exactly one active
    ' method its own result is used directly, so m_mc and the coefficients are ignored. m_mc
    ' chooses the combination only when two or more methods are active.
    If (mtob.Length <= 0) Then
      Return CalcolaTrNessuno(dp, ist, osic, orel, eer)
    ElseIf (mtob.Length = 1) Then
      ' No coefficient is applied on this path. With a single method the coefficient has no
      ' effect.
      Return CalcolaTrUno(mtob(0), dp, ist, osic, orel, eer)
    End If
    Select Case Me.m_mc
      Case MetCalResistenza.Media
        Return CalcolaTrMedia(mtob, dp, ist, osic, orel, eer)
      Case MetCalResistenza.MediaPesata
        Return CalcolaTrMediaPesata(mtob, dp, ist, osic, orel, eer)
      Case MetCalResistenza.Minima
        Return CalcolaTrMinima(mtob, dp, ist, osic, orel, eer)
      Case MetCalResistenza.Massima
        Return CalcolaTrMassima(mtob, dp, ist, osic, orel, eer)
      Case Else
        ' Reached when m_mc holds a value outside the enum, which ConvertiDaXml can load because
        ' it casts the integer without a range check. The layer is then treated as if no method
        ' were active.
        Return CalcolaTrNessuno(dp, ist, osic, orel, eer)
    End Select
  End Function
  '
  ' indicazione --------------------------------------------------------------
  '
  ''' <summary>
  ''' Indicazione dei metodi di calcolo della resistenza trasversale laterale relativi
  ''' allo strato ist.
  ''' </summary>
  ''' <param name="dp">Palo.</param>
  ''' <param name="ist">Strato di riferimento.</param>
  ''' <returns>Codice di indicazione.</returns>
  Public Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer) As Geo.MCalIndicazione
    Dim mtob() As Geo.MCalPaloTr
    Dim nono, cauti, indi As Integer
    mtob = ElencoMetodiAttivi()
    nono = IndicatiElenco(mtob, dp, ist, Geo.MCalIndicazione.NonIndicato)
    cauti = IndicatiElenco(mtob, dp, ist, Geo.MCalIndicazione.Cautela)
    indi = IndicatiElenco(mtob, dp, ist, Geo.MCalIndicazione.Indicato)
    '
    If (nono > 0) AndAlso (cauti <= 0) AndAlso (indi <= 0) Then
      Return Geo.MCalIndicazione.NonIndicato
    ElseIf (cauti > 0) AndAlso (nono <= 0) AndAlso (indi <= 0) Then
      Return Geo.MCalIndicazione.Cautela
    ElseIf (indi > 0) AndAlso (nono <= 0) AndAlso (cauti <= 0) Then
      Return Geo.MCalIndicazione.Indicato
    ElseIf (nono + cauti + indi > 0) Then
      Return Geo.MCalIndicazione.Cautela
    End If
    ' Reached only when no method is active, or when none of them returns one of the three counted
    ' categories.
    Return Geo.MCalIndicazione.Indicato
  End Function
  ''' <summary>
  ''' Inserimento dei metodi di calcolo della resistenza trasversale laterale relativi
  ''' allo strato ist.
  ''' </summary>
  ''' <param name="dp">Palo.</param>
  ''' <param name="ist">Strato di riferimento.</param>
  ''' <param name="sum">Indica se selezionare solo i metodi tipici dello strato.</param>
  ''' <param name="mcp">Metodo di calcolo della resistenza.</param>
  ''' <param name="liv">Livello di informazione.</param>
  ''' <param name="rl">Relazione interna di supporto.</param>
  ''' <returns>Numero di metodi selezionati.</returns>
  Public Function Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal sum As Boolean, _
                           ByVal mcp As MetCalResistenza, _
                           ByVal liv As Util.Scala5Valori, _
                           ByVal rl As IRelInsElementi) As Integer
    '
    ' disattiva tutti i metodi.
    m_mc = mcp
    ' All activations and coefficients are reset before selecting. A previous selection therefore
    ' never survives, and the weighted mean starts with equal weights.
    m_mat.AttivaTutti(False)
    m_mco.AssegnaTutti(1)     ' imposta i coefficienti di tutti i metodi ad 1.
    Dim cont As Integer = 0
    '
    ' selezione dipendenza dal tipo di terreno.
    If (sum) Then
      ' analisi dei metodi tipici dello strato.
      If (dp.StTerreno(ist) IsNot Nothing) Then
        ' In this branch only Broms is considered. Other soil types, or a missing soil at ist,
        ' leave every method off and return 0.
        Select Case dp.StTerreno(ist).Tipo
          Case Geo.TipoTerreno.Terreno
            If m_pl_broms.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
              m_pl_broms.Imposta(dp, ist, liv)
              m_mat.Attiva(Geo.MCalPaloTr.Broms, True)
              cont = 1
            End If
          ' On rock Broms is activated without checking whether it is indicated.
          Case Geo.TipoTerreno.Roccia
            m_pl_broms.Imposta(dp, ist, liv)
            ' Set after Imposta, so this choice overrides anything Imposta assigned to MetPl.
            m_pl_broms.MetPl = GeoPaloMetTrBroms.MetodoPl.TerrenoNonCoesivo
            m_mat.Attiva(Geo.MCalPaloTr.Broms, True)
            cont = 1
        End Select
      End If
    Else    ' selezione di tutti i metodi.
      ' Every value of Geo.MCalPaloTr is tried. Each value other than Disattiva and Assegnato must
      ' be served by DatiMetodoTr.
      Dim l() As Geo.MCalPaloTr = CType([Enum].GetValues(GetType(Geo.MCalPaloTr)), Geo.MCalPaloTr())
      Dim i As Integer
      Dim dm As GeoPaloMetTr
      For i = 0 To l.Length - 1
        If l(i) = Geo.MCalPaloTr.Disattiva Then Continue For
        ' Assegnato needs values entered by the user, so automatic selection never turns it on.
        If l(i) = Geo.MCalPaloTr.Assegnato Then Continue For    ' non selezionato per difetto.
        '
        dm = DatiMetodoTr(l(i))
        ' Only methods reported as Indicato are activated. Cautela counts the same as NonIndicato
        ' here.
        If dm.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
          dm.Imposta(dp, ist, liv)
          m_mat.Attiva(l(i), True)
          cont += 1
        End If
      Next
    End If
    ' The return value is the number of methods activated here, from 0 up to the number of enum
    ' values tried.
    Return cont
  End Function
  ''' <summary>
  ''' Descrizione del metodo di calcolo.
  ''' </summary>
  ''' <param name="ino">Indica se il metodo  risulta selezionato.</param>
  Public Function Descrizione(ByVal ino As Boolean) As String
    '
    Dim mtob() As Geo.MCalPaloTr
    Dim sb As StringBuilder
    Dim i As Integer
    '
    mtob = ElencoMetodiAttivi()
    ' The same rule as CalcolaTr: none active means neglected, and one active uses that method's
    ' own description.
    If (mtob.Length <= 0) Then Return "La resistenza trasversale laterale viene trascurata, posta pari a 0."
    If (mtob.Length = 1) Then
      Dim dm As GeoPaloMetTr = DatiMetodoTr(mtob(0))
      Return dm.Descrizione(ino)
    End If
    '
    sb = New StringBuilder()
    ' The "Selezione" prefix is added only when ino is True, and only for two or more methods.
    If (ino) Then
      sb.Append("Selezione")
      sb.Append(" ")
    End If
    Select Case m_mc
      Case MetCalResistenza.Media
        sb.Append("La resistenza trasversale laterale viene calcolata come media dei seguenti metodi: ")
      Case MetCalResistenza.MediaPesata
        sb.Append("La resistenza trasversale laterale viene calcolata come media pesata dei seguenti metodi: ")
      Case MetCalResistenza.Minima
        sb.Append("La resistenza trasversale laterale viene calcolata come valore minimo tra i risultati dei seguenti metodi: ")
      Case MetCalResistenza.Massima
        sb.Append("La resistenza trasversale laterale viene calcolata come valore massimo tra i risultati dei seguenti metodi: ")
      Case Else
        Return "La resistenza trasversale laterale viene trascurata, posta pari a 0."
    End Select
    '
    For i = 0 To mtob.Length - 1
      sb.Append(GeoPalo.TrNome(mtob(i)))
      ' Names are separated by commas and the list ends with a period.
      If (i < mtob.Length - 1) Then sb.Append(", ") Else sb.Append(".")
    Next
    Return sb.ToString()
  End Function
  ''' <summary>
  ''' Restituisce i nomi dei metodi attivi.
  ''' </summary>
  ''' <returns>Stringa.</returns>
  Public Function NomiMetodiAttivi() As String
    Dim mtob() As Geo.MCalPaloTr
    mtob = ElencoMetodiAttivi()
    '
    If (mtob.Length <= 0) Then Return "Disattivo"
    If (mtob.Length = 1) Then Return GeoPalo.TrNome(mtob(0))
    '
    Dim sb As New StringBuilder()
    Dim i As Integer
    For i = 0 To mtob.Length - 1
      sb.Append(GeoPalo.TrNome(mtob(i)))
      If (i < mtob.Length - 1) Then sb.Append(", ") Else sb.Append(".")
    Next
    Return sb.ToString()
  End Function
  '
  ' private ..........................................................
  ''
  Private Function CalcolaTrNessuno(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                    ByVal fsic As GeoPalo.OpzCalcolo, _
                                    ByVal rel As GeoPalo.OpzRelazione, _
                                    ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' azzeramento di tutti i dati.
    dp.Portate.TrcParz(ist) = 0
    Dim i As Integer
    For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
      dp.Portate.QcPlc(i) = 0
    Next
    '
    If (rel IsNot Nothing) Then
      Dim p As New RelEParagrafo(rel.Relazione)
      p.Inserisci("La resistenza trasversale laterale viene trascurata, posta pari a 0.")
    End If
    ' Neglecting the lateral resistance is a valid outcome, so this path always reports success.
    Return True
  End Function
  ''
  Private Function CalcolaTrUno(ByVal mc As Geo.MCalPaloTr, _
                                ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                ByVal fsic As GeoPalo.OpzCalcolo, _
                                ByVal rel As GeoPalo.OpzRelazione, _
                                ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim dm As GeoPaloMetTr = DatiMetodoTr(mc)
    Return GeoPalo.CalcolaResistenza(dm, dp, ist, fsic, rel, eer)
  End Function
  ''
  Private Function CalcolaTrElenco(ByVal mc() As Geo.MCalPaloTr, _
                                   ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                   ByVal fsic As GeoPalo.OpzCalcolo, _
                                   ByVal rel As GeoPalo.OpzRelazione, _
                                   ByVal eer As IErrAscoltatoreEsteso) As Boolean
    '
    Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim i, ii As Integer
    Dim np, ok As Boolean
    Dim p As RelEParagrafo = Nothing
    Dim dm As GeoPaloMetTr
    '
    np = True
    If (rel IsNot Nothing) Then p = New RelEParagrafo(rel.Relazione)
    For i = 0 To mc.Length - 1
      dm = DatiMetodoTr(mc(i))
      ' Each method computes with no report options, so its own explanation is not written. Only
      ' its value is listed inline below.
      ok = dm.CalcolaTr(dp, ist, fsic, CType(Nothing, GeoPalo.OpzRelazione), eer)
      ' A negative index means no stored result for this method in layer ist. It is treated as an
      ' error just like a failed calculation.
      ii = dp.Portate.TrIndice(ist, mc(i))
      If (rel IsNot Nothing) Then
        If (i > 0) Then p.Inserisci(", ")
        p.Inserisci(String.Format(" {0} = ", dm.Nome(True)))
        If (ok) AndAlso (ii >= 0) Then
          ' The value reported is Trc divided by CoeffCuC, the same quantity the combination
          ' functions use.
          p.Inserisci(dp.Portate.TrDati(ist, ii).Trc / dp.Portate.TrDati(ist, ii).CoeffCuC, _
                      UMisConvenzioni.Tipologia.Resistenza, rel.UMConvenzioni, ot)
        Else
          p.Inserisci("errore", New RelStileTes(System.Drawing.Color.Red))
        End If
      End If
      ' The loop does not stop at the first failure, so every method still appears in the report,
      ' failed ones as "errore".
      If (Not ok) OrElse (ii < 0) Then np = False
    Next
    Return np
  End Function
  ''
  ''' <summary>
  ''' Media assegnata a tutti i metodi utilizzati.
  ''' </summary>
  ''' <param name="lma">Elenco dei metodi.</param>
  ''' <param name="dp">Palo.</param>
  ''' <param name="ist">Strato di riferimento.</param>
  ''' <param name="fsic">Coefficiente di sicurezza.</param>
  ''' <param name="rel">Relazione.</param>
  ''' <param name="eer">Ascoltatore errori estesi.</param>
  ''' <returns>Esito del calcolo.</returns>
  Private Function CalcolaTrMedia(ByVal lma() As Geo.MCalPaloTr, _
                                  ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                  ByVal fsic As GeoPalo.OpzCalcolo, _
                                  ByVal rel As GeoPalo.OpzRelazione, _
                                  ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim ok As Boolean
    Dim p As RelEParagrafo = Nothing
    '
    If (rel IsNot Nothing) Then
      p = New RelEParagrafo(rel.Relazione)
      p.Inserisci("La resistenza trasversale laterale è calcolata come media " + _
                  "dei risultati ottenuti applicando i seguenti metodi: ")
    End If
    ' ok is False if any method failed or left no result. The combination below also requires
    ' exactly one stored result per listed method. Otherwise TrcParz and QcPlc are zeroed instead
    ' of being combined.
    ok = CalcolaTrElenco(lma, dp, ist, fsic, rel, eer)
    '
    If (ok) AndAlso (dp.Portate.TrDatiNumero(ist) > 0) AndAlso _
       (dp.Portate.TrDatiNumero(ist) = lma.Length) Then
      '
      ' azzeramento di tutti i dati.
      dp.Portate.TrcParz(ist) = 0
      Dim i, j, k As Integer
      For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
        dp.Portate.QcPlc(i) = 0
      Next
      '
      ' media.
      For i = 0 To dp.Portate.TrDatiNumero(ist) - 1
        ' Each method's result is divided by its own CoeffCuC before it is summed. Example: two
        ' methods with Trc/CoeffCuC of 100 and 140 give a sum of 240 and a mean of 120.
        dp.Portate.TrcParz(ist) = dp.Portate.TrcParz(ist) + _
                                  (dp.Portate.TrDati(ist, i).Trc / _
                                   dp.Portate.TrDati(ist, i).CoeffCuC)
        '
        ' porta all'indietro le resistenze laterali.
        For j = dp.Portate.TrDati(ist, i).QcIndice0 To _
                dp.Portate.TrDati(ist, i).QcIndice1
          ' Each method adds only over its own QcIndice0..QcIndice1 range. The cells were zeroed
          ' over StQc0..StQc1 first, so cells a method does not cover receive nothing from it.
          dp.Portate.QcPlc(j) = dp.Portate.QcPlc(j) + _
                                (dp.Portate.TrDati(ist, i).QcPlc(j) / _
                                 dp.Portate.TrDati(ist, i).CoeffCuC)
        Next
      Next
      '
      ' porta all'indietro i valori totali.
      dp.Portate.TrcParz(ist) = dp.Portate.TrcParz(ist) / dp.Portate.TrDatiNumero(ist)
      ' Every cell of the layer's range is divided by the number of methods, including cells that
      ' fewer methods contributed to. Example: one method adds 30 to a cell and the other adds 0,
      ' so with 2 methods the cell holds 15.
      For k = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
        dp.Portate.QcPlc(k) = dp.Portate.QcPlc(k) / dp.Portate.TrDatiNumero(ist)
      Next
    Else        ' non si è riusciti ad analizzare i dati.
      dp.Portate.TrcParz(ist) = 0
      Dim i As Integer
      For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
        dp.Portate.QcPlc(i) = 0
      Next
    End If
    '
    ' relazione.
    If (rel IsNot Nothing) Then
      ' The result goes into a new paragraph, after the inline list written by CalcolaTrElenco.
      p = New RelEParagrafo(rel.Relazione)
      If (ok) Then
        p.Inserisci("R") : p.Inserisci("tr,d", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(String.Format(" media, su {0} metodi, vale ", _
                                  dp.Portate.TrDatiNumero(ist)))
        p.Inserisci(dp.Portate.TrcParz(ist), UMisConvenzioni.Tipologia.Resistenza, rel.UMConvenzioni, ot)
        p.Inserisci(".")
      Else
        p.Inserisci("Non è possibile calcolare la resistenza trasversale " + _
                    "laterale media, a causa degli errori.")
      End If
    End If
    ' The caller gets the outcome of the individual methods. The layer values are zero whenever
    ' this is False.
    Return ok
  End Function
  ''
  ''' <summary>
  ''' Media Pesata assegnata a tutti i metodi utilizzati.
  ''' </summary>
  ''' <param name="lma">Elenco dei metodi.</param>
  ''' <param name="dp">Palo.</param>
  ''' <param name="ist">Strato di riferimento.</param>
  ''' <param name="fsic">Coefficiente di sicurezza.</param>
  ''' <param name="rel">Relazione.</param>
  ''' <param name="eer">Ascoltatore errori estesi.</param>
  ''' <returns>Esito del calcolo.</returns>
  Private Function CalcolaTrMediaPesata(ByVal lma() As Geo.MCalPaloTr, _
                                          ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                          ByVal fsic As GeoPalo.OpzCalcolo, _
                                          ByVal rel As GeoPalo.OpzRelazione, _
                                          ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim ok As Boolean
    Dim p As RelEParagrafo = Nothing
    '
    If (rel IsNot Nothing) Then
      p = New RelEParagrafo(rel.Relazione)
      p.Inserisci("La resistenza trasversale laterale è calcolata come media pesata " + _
                  "dei risultati ottenuti applicando i seguenti metodi: ")
    End If
    ok = CalcolaTrElenco(lma, dp, ist, fsic, rel, eer)
    '
    ' calcolo dei pesi del metodo.
    Dim scp As Double = 0
    Dim i As Integer
    ' The weight sum is taken over the requested list lma. The weights applied below are looked up
    ' by each stored result's Metodo. The two match only when the stored results are exactly the
    ' listed methods, which the count check below helps ensure.
    For i = 0 To lma.Length - 1
      Dim p1 As Double = Me.Coefficiente(lma(i))
      scp += p1
    Next
    If (ok) AndAlso (dp.Portate.TrDatiNumero(ist) > 0) AndAlso _
       (dp.Portate.TrDatiNumero(ist) = lma.Length) AndAlso (scp > 0) Then
      '
      ' azzeramento di tutti i dati.
      dp.Portate.TrcParz(ist) = 0
      Dim j, k, l As Integer
      For j = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
        dp.Portate.QcPlc(j) = 0
      Next
      '
      ' media pesata.
      For k = 0 To dp.Portate.TrDatiNumero(ist) - 1
        ' Weighted mean is sum(cp * Trc / CoeffCuC) / sum(cp). Example: values 100 and 140 with
        ' weights 1 and 3 give (100 + 420) / 4 = 130.
        Dim cp As Double = Coefficiente(dp.Portate.TrDati(ist, k).Metodo)
        dp.Portate.TrcParz(ist) = dp.Portate.TrcParz(ist) + _
                                  (cp * dp.Portate.TrDati(ist, k).Trc / _
                                   dp.Portate.TrDati(ist, k).CoeffCuC)
        '
        ' porta all'indietro le resistenze laterali.
        For l = dp.Portate.TrDati(ist, k).QcIndice0 To _
                dp.Portate.TrDati(ist, k).QcIndice1
          dp.Portate.QcPlc(l) = dp.Portate.QcPlc(l) + _
                                ((cp * dp.Portate.TrDati(ist, k).QcPlc(l)) / _
                                 dp.Portate.TrDati(ist, k).CoeffCuC)
        Next
      Next
      ' porta all'indietro i valori totali.
      dp.Portate.TrcParz(ist) = dp.Portate.TrcParz(ist) / scp
      ' scp > 0 is guaranteed by the guard above, so this division never divides by zero. A
      ' negative weight sum also takes the zeroing branch.
      For l = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
        dp.Portate.QcPlc(l) = dp.Portate.QcPlc(l) / scp
      Next
    Else        ' non si è riusciti ad analizzare i dati.
      dp.Portate.TrcParz(ist) = 0
      Dim k As Integer
      For k = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
        dp.Portate.QcPlc(k) = 0
      Next
    End If
    '
    ' relazione.
    If (rel IsNot Nothing) Then
      p = New RelEParagrafo(rel.Relazione)
      If (ok) Then
        ' ok can be True while scp is 0. The results are then already zeroed and the report
        ' explains the zero weight sum instead of printing a value.
        If (scp > 0) Then
          p.Inserisci("R") : p.Inserisci("tr,d", RelStileTes.RelPosTesto.Pedice)
          p.Inserisci(String.Format(" media pesata, su {0} metodi, vale ", _
                                    dp.Portate.TrDatiNumero(ist)))
          p.Inserisci(dp.Portate.TrcParz(ist), UMisConvenzioni.Tipologia.Resistenza, rel.UMConvenzioni, ot)
          p.Inserisci(".")
        Else
          p.Inserisci("Non è possibile calcolare la resistenza " + _
                      "trasversale laterale media pesata, la somma dei pesi è uguale a 0.")
        End If
      Else
        p.Inserisci("Non è possibile calcolare la resistenza trasversale " + _
                    "laterale media pesata, a causa degli errori.")
      End If
    End If
    ' Only the outcome of the individual methods is returned. A zero or negative weight sum still
    ' returns True, with zeroed results.
    Return ok
  End Function
  ''
  ''' <summary>
  ''' Il ritorno assegnato è il valore minimo di tutti quelli calcolati.
  ''' </summary>
  ''' <param name="lma">Elenco dei metodi.</param>
  ''' <param name="dp">Palo.</param>
  ''' <param name="ist">Strato di riferimento.</param>
  ''' <param name="fsic">Coefficiente di sicurezza.</param>
  ''' <param name="rel">Relazione.</param>
  ''' <param name="eer">Ascoltatore errori estesi.</param>
  ''' <returns>Esito del calcolo.</returns>
  Private Function CalcolaTrMinima(ByVal lma() As Geo.MCalPaloTr, _
                                     ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                     ByVal fsic As GeoPalo.OpzCalcolo, _
                                     ByVal rel As GeoPalo.OpzRelazione, _
                                     ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim im, ii As Integer
    Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim ok As Boolean
    Dim p As RelEParagrafo = Nothing
    '
    If (rel IsNot Nothing) Then
      p = New RelEParagrafo(rel.Relazione)
      p.Inserisci("La resistenza trasversale laterale è calcolata " + _
                  "scegliendo il valore minimo fra i risultati ottenuti applicando i seguenti metodi: ")
    End If
    ok = CalcolaTrElenco(lma, dp, ist, fsic, rel, eer)
    '
    ' calcolo del valore minimo.
    im = -1 : ii = -1
    If (ok) AndAlso (dp.Portate.TrDatiNumero(ist) > 0) AndAlso _
       (dp.Portate.TrDatiNumero(ist) = lma.Length) Then
      '
      ' seleziona primo dato.
      Dim i, j, k As Integer
      im = 0 : ii = 0
      ' The first stored result is the starting candidate. Both the total and that method's
      ' distribution over its QcIndice range are copied, each scaled by CoeffCuC.
      dp.Portate.TrcParz(ist) = dp.Portate.TrDati(ist, 0).Trc / _
                                dp.Portate.TrDati(ist, 0).CoeffCuC
      For i = dp.Portate.TrDati(ist, 0).QcIndice0 To _
              dp.Portate.TrDati(ist, 0).QcIndice1
        dp.Portate.QcPlc(i) = dp.Portate.TrDati(ist, 0).QcPlc(i) / _
                              dp.Portate.TrDati(ist, 0).CoeffCuC
      Next
      '
      ' cerca il valore minimo.
      For j = 1 To dp.Portate.TrDatiNumero(ist) - 1
        ' The comparison is strict, so on equal values the earlier stored result is kept. Example:
        ' values 100, 80, 80 keep the second one.
        If (dp.Portate.TrcParz(ist) > (dp.Portate.TrDati(ist, j).Trc / _
                                       dp.Portate.TrDati(ist, j).CoeffCuC)) Then
          dp.Portate.TrcParz(ist) = (dp.Portate.TrDati(ist, j).Trc / _
                                     dp.Portate.TrDati(ist, j).CoeffCuC)
          ' The distribution is taken from the method that now holds the minimum, over that
          ' method's own index range only.
          For k = dp.Portate.TrDati(ist, j).QcIndice0 To _
                  dp.Portate.TrDati(ist, j).QcIndice1
            dp.Portate.QcPlc(k) = dp.Portate.TrDati(ist, j).QcPlc(k) / _
                                  dp.Portate.TrDati(ist, j).CoeffCuC
          Next
          im = j
        End If
      Next
    Else        ' non si è riusciti ad analizzare i dati.
      dp.Portate.TrcParz(ist) = 0
      Dim i As Integer
      For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
        dp.Portate.QcPlc(i) = 0
      Next
    End If
    '
    ' relazione.
    If (rel IsNot Nothing) Then
      p = New RelEParagrafo(rel.Relazione)
      If (ok) Then
        p.Inserisci("R") : p.Inserisci("tr,d", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(String.Format(" minima, su {0} metodi, vale ", _
                                  dp.Portate.TrDatiNumero(ist)))
        p.Inserisci(dp.Portate.TrcParz(ist), UMisConvenzioni.Tipologia.Resistenza, rel.UMConvenzioni, ot)
        p.Inserisci(".")
      Else
        p.Inserisci("Non è possibile calcolare la resistenza trasversale " + _
                    "laterale minima, a causa degli errori.")
      End If
    End If
    Return ok
  End Function
  ''
  ''' <summary>
  ''' Il ritorno assegnato è il valore massimo di tutti quelli calcolati.
  ''' </summary>
  ''' <param name="lma">Elenco dei metodi.</param>
  ''' <param name="dp">Palo.</param>
  ''' <param name="ist">Strato di riferimento.</param>
  ''' <param name="fsic">Coefficiente di sicurezza.</param>
  ''' <param name="rel">Relazione.</param>
  ''' <param name="eer">Ascoltatore errori estesi.</param>
  ''' <returns>Esito del calcolo.</returns>
  Private Function CalcolaTrMassima(ByVal lma() As Geo.MCalPaloTr, _
                                      ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                      ByVal fsic As GeoPalo.OpzCalcolo, _
                                      ByVal rel As GeoPalo.OpzRelazione, _
                                      ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim im, ii As Integer
    Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim ok As Boolean
    Dim p As RelEParagrafo = Nothing
    '
    If (rel IsNot Nothing) Then
      p = New RelEParagrafo(rel.Relazione)
      p.Inserisci("La resistenza trasversale laterale è calcolata " + _
                  "scegliendo il valore massimo fra i risultati ottenuti applicando i seguenti metodi: ")
    End If
    ok = CalcolaTrElenco(lma, dp, ist, fsic, rel, eer)
    '
    ' calcolo del valore massimo.
    im = -1 : ii = -1
    If (ok) AndAlso (dp.Portate.TrDatiNumero(ist) > 0) AndAlso _
       (dp.Portate.TrDatiNumero(ist) = lma.Length) Then
      ' seleziona primo dato.
      Dim i, j, k As Integer
      im = 0 : ii = 0
      dp.Portate.TrcParz(ist) = dp.Portate.TrDati(ist, 0).Trc / _
                                dp.Portate.TrDati(ist, 0).CoeffCuC
      For i = dp.Portate.TrDati(ist, 0).QcIndice0 To _
              dp.Portate.TrDati(ist, 0).QcIndice1
        dp.Portate.QcPlc(i) = dp.Portate.TrDati(ist, 0).QcPlc(i) / _
                              dp.Portate.TrDati(ist, 0).CoeffCuC
      Next
      '
      ' cerca il valore massimo.
      For j = 1 To dp.Portate.TrDatiNumero(ist) - 1
        ' The comparison is strict, so on equal values the earlier stored result is kept. Example:
        ' values 100, 140, 140 keep the second one.
        If (dp.Portate.TrcParz(ist) < (dp.Portate.TrDati(ist, j).Trc / _
                                       dp.Portate.TrDati(ist, j).CoeffCuC)) Then
          dp.Portate.TrcParz(ist) = (dp.Portate.TrDati(ist, j).Trc / _
                                     dp.Portate.TrDati(ist, j).CoeffCuC)
          For k = dp.Portate.TrDati(ist, j).QcIndice0 To _
                  dp.Portate.TrDati(ist, j).QcIndice1
            dp.Portate.QcPlc(k) = dp.Portate.TrDati(ist, j).QcPlc(k) / _
                                  dp.Portate.TrDati(ist, j).CoeffCuC
          Next
          im = j
        End If
      Next
    Else        ' non si è riusciti ad analizzare i dati.
      dp.Portate.TrcParz(ist) = 0
      Dim i As Integer
      For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
        dp.Portate.QcPlc(i) = 0
      Next
    End If
    '
    ' relazione.
    If (rel IsNot Nothing) Then
      p = New RelEParagrafo(rel.Relazione)
      If (ok) Then
        p.Inserisci("R") : p.Inserisci("tr,d", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(String.Format(" massima, su {0} metodi, vale ", _
                                  dp.Portate.TrDatiNumero(ist)))
        p.Inserisci(dp.Portate.TrcParz(ist), UMisConvenzioni.Tipologia.Resistenza, rel.UMConvenzioni, ot)
        p.Inserisci(".")
      Else
        p.Inserisci("Non è possibile calcolare la resistenza trasversale " + _
                    "laterale massima, a causa degli errori.")
      End If
    End If
    Return ok
  End Function
  ''
  ''' <summary>
  ''' Numero di indicazioni specifiche.
  ''' </summary>
  ''' <param name="mc">Elenco di metodi.</param>
  ''' <param name="dp">Palo.</param>
  ''' <param name="ist">Strato di riferimento.</param>
  ''' <param name="i">Indicazione da verificare.</param>
  ''' <returns>numero di indicazioni.</returns>
  Private Function IndicatiElenco(ByVal mc() As Geo.MCalPaloTr, _
                                  ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                  ByVal i As Geo.MCalIndicazione) As Integer
    '
    Dim cont As Integer = 0
    Dim c As Integer
    Dim dm As GeoPaloMetTr
    '
    For c = 0 To mc.Length - 1
      dm = DatiMetodoTr(mc(c))
      ' Asked with False and without a report, so counting produces no report output.
      If ((dm.Indicato(dp, ist, False) = i)) Then cont += 1
    Next
    Return cont
  End Function
  ''' <summary>
  ''' Controlla l'oggetto.
  ''' </summary>
  ''' <returns>Numero di errori trovati.</returns>
  Public Overloads Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
    Dim aee As New ErrAscoltaEccezione(Nothing, False)
    Return Controlla(aee)
  End Function
  ''' <summary>
  ''' Controlla l'oggetto.
  ''' </summary>
  ''' <param name="aee">Ascoltatore degli errori.</param>
  ''' <returns>Numero di errori trovati.</returns>
  Public Overloads Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla
    '
    Dim n0, i As Integer
    Dim mtob() As Geo.MCalPaloTr
    Dim dm As GeoPaloMetTr
    '
    n0 = aee.NumeroErrori
    ' controllo dei singoli metodi.
    mtob = ElencoMetodiAttivi()
    ' Only active methods are checked. Errors in the data of inactive methods are not counted.
    For i = 0 To mtob.Length - 1
      dm = DatiMetodoTr(mtob(i))
      dm.Controlla(aee)
    Next
    ' Only the errors added by this check are returned. Errors already held by the listener are
    ' excluded.
    Return aee.NumeroErrori - n0
  End Function
  '
  ' clone ------------------------------------------------------------------
  '
  Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
    Return Clone()
  End Function
  ''
  Public Shadows Function Clone() As GeoPaloInsMetTr
    Return New GeoPaloInsMetTr(Me)
  End Function
  '
  ' equals -----------------------------------------------------------------
  '
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If (obj Is Nothing) Then Return False
    If Not (TypeOf obj Is GeoPaloInsMetTr) Then Return False
    Dim mp As GeoPaloInsMetTr = CType(obj, GeoPaloInsMetTr)
    '
    If (m_mc <> mp.m_mc) Then Return False

    ' Inactive methods are compared too. Two settings with the same active methods but different
    ' stored data for an inactive method are not equal.
    If (Not Object.Equals(m_mat, mp.m_mat)) Then Return False
    If (Not Object.Equals(m_mco, mp.m_mco)) Then Return False

    If (Not Object.Equals(m_pl_asseg, mp.m_pl_asseg)) Then Return False
    If (Not Object.Equals(m_pl_coesi, mp.m_pl_coesi)) Then Return False
    If (Not Object.Equals(m_pl_brhan, mp.m_pl_brhan)) Then Return False
    If (Not Object.Equals(m_pl_broms, mp.m_pl_broms)) Then Return False

    Return True
  End Function
  ''
  Public Shared Operator =(ByVal a As GeoPaloInsMetTr, ByVal b As GeoPaloInsMetTr) As Boolean
    If a Is Nothing Then Return b Is Nothing
    Return a.Equals(b)
  End Operator
  ''
  Public Shared Operator <>(ByVal a As GeoPaloInsMetTr, ByVal b As GeoPaloInsMetTr) As Boolean
    Return Not (a = b)
  End Operator
  '
  ' serializzazione --------------------------------------------------------
  '
  Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    wrt.WriteStartElement("GeoPaloInsMetTr", ns_uri)   ' elemento apertura.
    ' The version attribute must be written first. ConvertiDaXml requires it as the first
    ' attribute.
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    '
    wrt.WriteAttributeString("mc", ns_uri, XmlConvert.ToString(CInt(m_mc)))
    '
    m_mat.ConvertiInXml(wrt, ns_uri)
    m_mco.ConvertiInXml(wrt, ns_uri)
    ' Children are written in a fixed order that ConvertiDaXml reads back in the same order.
    ' Reordering either side breaks loading.
    m_pl_asseg.ConvertiInXml(wrt, ns_uri)
    m_pl_coesi.ConvertiInXml(wrt, ns_uri)
    m_pl_brhan.ConvertiInXml(wrt, ns_uri)
    m_pl_broms.ConvertiInXml(wrt, ns_uri)
    '
    wrt.WriteEndElement()              ' elemento chiusura.
  End Sub
  ''
  Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    If (rdr.NodeType <> XmlNodeType.Element) OrElse (rdr.LocalName <> "GeoPaloInsMetTr") Then
      Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetTr", rdr.LocalName)
    End If
    ' attributi.
    If (Not rdr.MoveToFirstAttribute) OrElse (rdr.LocalName <> "versione") Then _
          Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetTr", "versione")
    ' Only version "1.0" is accepted. Any other value throws instead of being read.
    If (rdr.Value <> "1.0") Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetTr", rdr.Value)
    '
    While (rdr.MoveToNextAttribute)
      Select Case rdr.LocalName
        ' Attributes other than mc are ignored. The value is cast without a range check.
        Case "mc" : Me.m_mc = CType(XmlConvert.ToInt32(rdr.Value), MetCalResistenza)
      End Select
    End While
    ' Returns to the element node after reading the attributes, so Depth and Read below start from
    ' the element itself.
    rdr.MoveToElement()
    '
    ' elementi.
    Dim dep As Integer = rdr.Depth
    rdr.Read()
    ' An empty element has no children. The reader is then already at or above the starting depth,
    ' and everything not yet read keeps its current value.
    If (rdr.Depth <= dep) Then Return
    ' Whitespace and comments between children are skipped. Reaching the starting depth means the
    ' element ended early, so the remaining parts keep their current values.
    While (rdr.NodeType <> XmlNodeType.Element)
      rdr.Read()
      If (rdr.Depth <= dep) Then Return
    End While
    ' Each child reader must leave rdr on the node after its own element, so the next loop can
    ' find the next child.
    m_mat.ConvertiDaXml(rdr, ns_uri)
    While (rdr.NodeType <> XmlNodeType.Element)
      rdr.Read()
      If (rdr.Depth <= dep) Then Return
    End While
    m_mco.ConvertiDaXml(rdr, ns_uri)
    While (rdr.NodeType <> XmlNodeType.Element)
      rdr.Read()
      If (rdr.Depth <= dep) Then Return
    End While
    m_pl_asseg.ConvertiDaXml(rdr, ns_uri)
    While (rdr.NodeType <> XmlNodeType.Element)
      rdr.Read()
      If (rdr.Depth <= dep) Then Return
    End While
    m_pl_coesi.ConvertiDaXml(rdr, ns_uri)
    While (rdr.NodeType <> XmlNodeType.Element)
      rdr.Read()
      If (rdr.Depth <= dep) Then Return
    End While
    m_pl_brhan.ConvertiDaXml(rdr, ns_uri)
    While (rdr.NodeType <> XmlNodeType.Element)
      rdr.Read()
      If (rdr.Depth <= dep) Then Return
    End While
    m_pl_broms.ConvertiDaXml(rdr, ns_uri)
    XmlConv.XmlEsciDaElemento(rdr, dep)
  End Sub
  ''
  Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    '
    If String.IsNullOrEmpty(ns_prefix) Then Return "GeoPaloInsMetTr"
    ' Returns the qualified name "prefix:GeoPaloInsMetTr", or the bare name when the prefix is
    ' null or empty.
    Return ns_prefix + ":GeoPaloInsMetTr"
    '
  End Function
  ''
  ''' <summary>
  ''' Metodi attivi.
  ''' </summary>
  ''' <remarks>In questa classe sono trattati i singoli metodi abilitati alla
  ''' calcolo delle portate laterali.</remarks>
  <Serializable()> _
  Public NotInheritable Class MetAttivi
    Implements ICloneable
    Implements IXmlConvertibile
    '
    ''' <summary>
    ''' Indica se il metodo di calcolo assegnato risulta attivato.
    ''' </summary>
    Private m_pl_asseg_at As Boolean
    ''' <summary>
    ''' Indica se il metodo di calcolo coesivo risulta attivato.
    ''' </summary>
    Private m_pl_coesi_at As Boolean
    ''' <summary>
    ''' Indica se il metodo di calcolo Brinch Hansen risulta attivato.
    ''' </summary>
    Private m_pl_brhan_at As Boolean
    ''' <summary>
    ''' Indica se il metodo di calcolo Broms risulta attivato.
    ''' </summary>
    Private m_pl_broms_at As Boolean
    '
    ''' <summary>
    ''' Inizializza il nuovo oggetto.
    ''' </summary>
    Public Sub New()
      ' inizializzazione di default.
      m_pl_asseg_at = False
      m_pl_coesi_at = False
      m_pl_brhan_at = False
      m_pl_broms_at = False
    End Sub
    ''
    ''' <summary>
    ''' Crea una copia dell'oggetto.
    ''' </summary>
    ''' <param name="m">Oggetto da copiare.</param>
    Public Sub New(ByVal m As MetAttivi)
      '
      m_pl_asseg_at = m.m_pl_asseg_at
      m_pl_coesi_at = m.m_pl_coesi_at
      m_pl_brhan_at = m.m_pl_brhan_at
      m_pl_broms_at = m.m_pl_broms_at
      '
    End Sub
    '
    '
    ''' <summary>
    ''' Indica se il metodo di calcolo assegnato risulta attivato.
    ''' </summary>
    Public Property MetAssegnatoAttivo() As Boolean
      Get
        Return m_pl_asseg_at
      End Get
      Set(ByVal value As Boolean)
        m_pl_asseg_at = value
      End Set
    End Property
    ''' <summary>
    ''' Indica se il metodo di calcolo coesivo risulta attivato.
    ''' </summary>
    Public Property MetCoesivoAttivo() As Boolean
      Get
        Return m_pl_coesi_at
      End Get
      Set(ByVal value As Boolean)
        m_pl_coesi_at = value
      End Set
    End Property
    ''' <summary>
    ''' Indica se il metodo di calcolo Brinch Hansen risulta attivato.
    ''' </summary>
    Public Property MetBrinchHansenAttivo() As Boolean
      Get
        Return m_pl_brhan_at
      End Get
      Set(ByVal value As Boolean)
        m_pl_brhan_at = value
      End Set
    End Property
    ''' <summary>
    ''' Indica se il metodo di calcolo Broms risulta attivato.
    ''' </summary>
    Public Property MetBromsAttivo() As Boolean
      Get
        Return m_pl_broms_at
      End Get
      Set(ByVal value As Boolean)
        m_pl_broms_at = value
      End Set
    End Property
    ''' <summary>
    ''' Indica se il metodo m di calcolo della resistenza trasversale risulta attivato.
    ''' </summary>
    Public Function Attivo(ByVal m As Geo.MCalPaloTr) As Boolean
      Select Case m
        Case Geo.MCalPaloTr.Assegnato : Return m_pl_asseg_at
        Case Geo.MCalPaloTr.Coesivo : Return m_pl_coesi_at
        Case Geo.MCalPaloTr.BrinchHansen : Return m_pl_brhan_at
        Case Geo.MCalPaloTr.Broms : Return m_pl_broms_at
        ' Disattiva and any unknown value count as inactive.
        Case Else : Return False
      End Select
    End Function
    ''' <summary>
    ''' Seleziona il metodo di calcolo della resistenza trasversale.
    ''' </summary>
    ''' <param name="m">Metodo da attivare, disattivare.</param>
    ''' <param name="at">Indica che il metodo deve essere attivato.</param>
    Public Overloads Sub Attiva(ByVal m As Geo.MCalPaloTr, ByVal at As Boolean)
      ' Values other than the four methods are ignored without raising an error.
      Select Case m
        Case Geo.MCalPaloTr.Assegnato : m_pl_asseg_at = at
        Case Geo.MCalPaloTr.Coesivo : m_pl_coesi_at = at
        Case Geo.MCalPaloTr.BrinchHansen : m_pl_brhan_at = at
        Case Geo.MCalPaloTr.Broms : m_pl_broms_at = at
      End Select
    End Sub
    ''' <summary>
    ''' Attivazione/disattivazione di tutti i metodi di calcolo.
    ''' </summary>
    ''' <param name="at">Indica l'attività/disattività.</param>
    Public Overloads Sub AttivaTutti(ByVal at As Boolean)
      m_pl_asseg_at = at
      m_pl_coesi_at = at
      m_pl_brhan_at = at
      m_pl_broms_at = at
    End Sub
    ''
    ''' <summary>
    ''' Numero di metodi attivi di calcolo della resistenza trasversale laterale attivi.
    ''' </summary>
    Public Function NumeroMetodiAttivi() As Integer
      '
      Dim cont As Integer = 0
      '
      If (m_pl_asseg_at) Then cont += 1
      ' The result always matches the length of ElencoMetodiAttivi, since both read the same four
      ' flags.
      If (m_pl_coesi_at) Then cont += 1
      If (m_pl_brhan_at) Then cont += 1
      If (m_pl_broms_at) Then cont += 1
      Return cont
    End Function
    ''
    ''' <summary>
    ''' Elenca i metodi di calcolo della resistenza trasversale laterale risultanti attivi.
    ''' </summary>
    Public Function ElencoMetodiAttivi() As Geo.MCalPaloTr()
      '
      Dim lista As New List(Of Geo.MCalPaloTr)
      '
      If (m_pl_asseg_at) Then lista.Add(Geo.MCalPaloTr.Assegnato)
      ' The list order is fixed as Assegnato, Coesivo, Brinch Hansen, Broms. This order sets the
      ' order of names in the report and in Descrizione.
      If (m_pl_coesi_at) Then lista.Add(Geo.MCalPaloTr.Coesivo)
      If (m_pl_brhan_at) Then lista.Add(Geo.MCalPaloTr.BrinchHansen)
      If (m_pl_broms_at) Then lista.Add(Geo.MCalPaloTr.Broms)
      '
      Return lista.ToArray()
    End Function
    ' 
    ' clone ------------------------------------------------------------------
    '
    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
      Return Clone()
    End Function
    ''
    Public Shadows Function Clone() As MetAttivi
      Return New MetAttivi(Me)
    End Function
    '
    ' equals -----------------------------------------------------------------
    '
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If (obj Is Nothing) Then Return False
      If Not (TypeOf obj Is MetAttivi) Then Return False
      Dim mp As MetAttivi = CType(obj, MetAttivi)
      '
      If (m_pl_asseg_at <> mp.m_pl_asseg_at) Then Return False
      If (m_pl_coesi_at <> mp.m_pl_coesi_at) Then Return False
      If (m_pl_brhan_at <> mp.m_pl_brhan_at) Then Return False
      If (m_pl_broms_at <> mp.m_pl_broms_at) Then Return False
      '
      Return True
    End Function
    ''
    Public Shared Operator =(ByVal a As MetAttivi, ByVal b As MetAttivi) As Boolean
      If a Is Nothing Then Return b Is Nothing
      Return a.Equals(b)
    End Operator
    ''
    Public Shared Operator <>(ByVal a As MetAttivi, ByVal b As MetAttivi) As Boolean
      Return Not (a = b)
    End Operator
    '
    ' serializzazione --------------------------------------------------------
    '
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
      wrt.WriteStartElement("GeoPaloInsMetTr_MetAttivi", ns_uri)   ' elemento apertura.
      wrt.WriteAttributeString("versione", ns_uri, "1.0")
      '
      wrt.WriteAttributeString("pl_asseg_at", ns_uri, XmlConvert.ToString(m_pl_asseg_at))
      ' XmlConvert writes booleans as "true" or "false", independent of the current culture.
      wrt.WriteAttributeString("pl_coesi_at", ns_uri, XmlConvert.ToString(m_pl_coesi_at))
      wrt.WriteAttributeString("pl_brhan_at", ns_uri, XmlConvert.ToString(m_pl_brhan_at))
      wrt.WriteAttributeString("pl_broms_at", ns_uri, XmlConvert.ToString(m_pl_broms_at))
      '
      wrt.WriteEndElement()              ' elemento chiusura.
    End Sub
    ''
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
      If (rdr.NodeType <> XmlNodeType.Element) OrElse (rdr.LocalName <> "GeoPaloInsMetTr_MetAttivi") Then
        Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetTr_MetAttivi", rdr.LocalName)
      End If
      ' attributi.
      If (Not rdr.MoveToFirstAttribute) OrElse (rdr.LocalName <> "versione") Then _
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetTr_MetAttivi", "versione")
      If (rdr.Value <> "1.0") Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetTr_MetAttivi", rdr.Value)
      '
      While (rdr.MoveToNextAttribute)
        Select Case rdr.LocalName
          ' XmlConvert.ToBoolean throws on text other than the XML boolean forms. Missing
          ' attributes keep their current value.
          Case "pl_asseg_at" : Me.m_pl_asseg_at = XmlConvert.ToBoolean(rdr.Value)
          Case "pl_coesi_at" : Me.m_pl_coesi_at = XmlConvert.ToBoolean(rdr.Value)
          Case "pl_brhan_at" : Me.m_pl_brhan_at = XmlConvert.ToBoolean(rdr.Value)
          Case "pl_broms_at" : Me.m_pl_broms_at = XmlConvert.ToBoolean(rdr.Value)
        End Select
      End While
      ' Skip moves past the whole element, children included, so the caller resumes at the
      ' following node.
      rdr.Skip()
    End Sub
    ''
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
      '
      If String.IsNullOrEmpty(ns_prefix) Then Return "GeoPaloInsMetTr_MetAttivi"
      Return ns_prefix + ":GeoPaloInsMetTr_MetAttivi"
      '
    End Function
    '
  End Class
  '
  '
  ''' <summary>
  ''' Coefficienti dei metodi.
  ''' </summary>
  ''' <remarks>In questa classe sono trattati i coefficienti dei singoli metodi abilitati 
  ''' alla calcolo delle portate laterali.</remarks>
  <Serializable()> _
  Public NotInheritable Class MetCoefficienti
    Implements ICloneable
    Implements IXmlConvertibile
    '
    ''' <summary>
    ''' Metodo di calcolo assegnato.
    ''' </summary>
    Private m_pl_asseg_co As Double
    ''' <summary>
    ''' Metodo di calcolo coesivo.
    ''' </summary>
    Private m_pl_coesi_co As Double
    ''' <summary>
    ''' Metodo di calcolo Brinch Hansen.
    ''' </summary>
    Private m_pl_brhan_co As Double
    ''' <summary>
    ''' Metodo di calcolo Broms.
    ''' </summary>
    Private m_pl_broms_co As Double
    '
    ''' <summary>
    ''' Inizializza il nuovo oggetto.
    ''' </summary>
    Public Sub New()
      ' inizializzazione di default.
      m_pl_asseg_co = 1
      ' The default of 1 for every method makes the weighted mean equal to the plain mean until a
      ' weight is changed.
      m_pl_coesi_co = 1
      m_pl_brhan_co = 1
      m_pl_broms_co = 1
    End Sub
    ''
    ''' <summary>
    ''' Crea una copia dell'oggetto.
    ''' </summary>
    ''' <param name="m">Oggetto da copiare.</param>
    Public Sub New(ByVal m As MetCoefficienti)
      '
      m_pl_asseg_co = m.m_pl_asseg_co
      m_pl_coesi_co = m.m_pl_coesi_co
      m_pl_brhan_co = m.m_pl_brhan_co
      m_pl_broms_co = m.m_pl_broms_co
      '
    End Sub
    '
    ' metodo di calcolo assegnato.
    '
    ''' <summary>
    ''' Coefficiente del metodo di calcolo assegnato.
    ''' </summary>
    Public Property MetAssegnatoCoef() As Double
      Get
        Return m_pl_asseg_co
      End Get
      Set(ByVal value As Double)
        m_pl_asseg_co = value
      End Set
    End Property
    ''
    ''' <summary>
    ''' Coefficiente del metodo di calcolo coesivo.
    ''' </summary>
    Public Property MetCoesivoCoef() As Double
      Get
        Return m_pl_coesi_co
      End Get
      Set(ByVal value As Double)
        m_pl_coesi_co = value
      End Set
    End Property
    ''
    ''' <summary>
    ''' Coefficiente del metodo di calcolo Brinch Hansen.
    ''' </summary>
    Public Property MetBrinchHansenCoef() As Double
      Get
        Return m_pl_brhan_co
      End Get
      Set(ByVal value As Double)
        m_pl_brhan_co = value
      End Set
    End Property
    ''
    ''' <summary>
    ''' Coefficiente del metodo di calcolo Broms.
    ''' </summary>
    Public Property MetBromsCoef() As Double
      Get
        Return m_pl_broms_co
      End Get
      Set(ByVal value As Double)
        m_pl_broms_co = value
      End Set
    End Property
    '
    ''' <summary>
    ''' Coefficiente del metodo m di calcolo della resistenza trasversale.
    ''' </summary>
    Public Function Coefficiente(ByVal m As Geo.MCalPaloTr) As Double
      Select Case m
        Case Geo.MCalPaloTr.Assegnato : Return m_pl_asseg_co
        Case Geo.MCalPaloTr.Coesivo : Return m_pl_coesi_co
        Case Geo.MCalPaloTr.BrinchHansen : Return m_pl_brhan_co
        Case Geo.MCalPaloTr.Broms : Return m_pl_broms_co
        ' Disattiva and unknown values get weight 0, so they add nothing to the weighted sum.
        Case Else : Return 0
      End Select
    End Function
    ''' <summary>
    ''' Assegna il coeffidente al metodo di calcolo della resistenza trasversale.
    ''' </summary>
    ''' <param name="m">Metodo da attivare, disattivare.</param>
    ''' <param name="co">Coefficiente del metodo.</param>
    Public Sub Assegna(ByVal m As Geo.MCalPaloTr, ByVal co As Double)
      ' Values other than the four methods leave every coefficient unchanged.
      Select Case m
        Case Geo.MCalPaloTr.Assegnato : m_pl_asseg_co = co
        Case Geo.MCalPaloTr.Coesivo : m_pl_coesi_co = co
        Case Geo.MCalPaloTr.BrinchHansen : m_pl_brhan_co = co
        Case Geo.MCalPaloTr.Broms : m_pl_broms_co = co
      End Select
    End Sub
    ''' <summary>
    ''' Settaggio di tutti i metodi di calcolo.
    ''' </summary>
    ''' <param name="co">Coefficiente associato a tutti i metodi.</param>
    Public Overloads Sub AssegnaTutti(ByVal co As Double)
      m_pl_asseg_co = co
      m_pl_coesi_co = co
      m_pl_brhan_co = co
      m_pl_broms_co = co
    End Sub
    ' 
    ' clone ------------------------------------------------------------------
    '
    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
      Return Clone()
    End Function
    ''
    Public Shadows Function Clone() As MetCoefficienti
      Return New MetCoefficienti(Me)
    End Function
    '
    ' equals -----------------------------------------------------------------
    '
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If (obj Is Nothing) Then Return False
      If Not (TypeOf obj Is MetCoefficienti) Then Return False
      Dim mp As MetCoefficienti = CType(obj, MetCoefficienti)
      '
      If (m_pl_asseg_co <> mp.m_pl_asseg_co) Then Return False
      If (m_pl_coesi_co <> mp.m_pl_coesi_co) Then Return False
      If (m_pl_brhan_co <> mp.m_pl_brhan_co) Then Return False
      If (m_pl_broms_co <> mp.m_pl_broms_co) Then Return False
      '
      Return True
    End Function
    ''
    Public Shared Operator =(ByVal a As MetCoefficienti, ByVal b As MetCoefficienti) As Boolean
      If a Is Nothing Then Return b Is Nothing
      Return a.Equals(b)
    End Operator
    ''
    Public Shared Operator <>(ByVal a As MetCoefficienti, ByVal b As MetCoefficienti) As Boolean
      Return Not (a = b)
    End Operator
    '
    ' serializzazione --------------------------------------------------------
    '
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
      wrt.WriteStartElement("GeoPaloInsMetTr_MetCoefficienti", ns_uri)   ' elemento apertura.
      wrt.WriteAttributeString("versione", ns_uri, "1.0")
      '
      wrt.WriteAttributeString("pl_asseg_co", ns_uri, XmlConvert.ToString(m_pl_asseg_co))
      ' XmlConvert writes doubles in a culture-independent format, so files read back the same on
      ' any locale.
      wrt.WriteAttributeString("pl_coesi_co", ns_uri, XmlConvert.ToString(m_pl_coesi_co))
      wrt.WriteAttributeString("pl_brhan_co", ns_uri, XmlConvert.ToString(m_pl_brhan_co))
      wrt.WriteAttributeString("pl_broms_co", ns_uri, XmlConvert.ToString(m_pl_broms_co))
      '
      wrt.WriteEndElement()              ' elemento chiusura.
    End Sub
    ''
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
      If (rdr.NodeType <> XmlNodeType.Element) OrElse (rdr.LocalName <> "GeoPaloInsMetTr_MetCoefficienti") Then
        Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetTr_MetCoefficienti", rdr.LocalName)
      End If
      ' attributi.
      If (Not rdr.MoveToFirstAttribute) OrElse (rdr.LocalName <> "versione") Then _
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetTr_MetCoefficienti", "versione")
      If (rdr.Value <> "1.0") Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetTr_MetCoefficienti", rdr.Value)
      '
      While (rdr.MoveToNextAttribute)
        Select Case rdr.LocalName
          Case "pl_asseg_co" : Me.m_pl_asseg_co = XmlConvert.ToDouble(rdr.Value)
          Case "pl_coesi_co" : Me.m_pl_coesi_co = XmlConvert.ToDouble(rdr.Value)
          Case "pl_brhan_co" : Me.m_pl_brhan_co = XmlConvert.ToDouble(rdr.Value)
          Case "pl_broms_co" : Me.m_pl_broms_co = XmlConvert.ToDouble(rdr.Value)
        End Select
      End While
      ' Skip moves past this element so the parent's loop can look for the next child.
      rdr.Skip()
    End Sub
    ''
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
      '
      If String.IsNullOrEmpty(ns_prefix) Then Return "GeoPaloInsMetTr_MetCoefficienti"
      Return ns_prefix + ":GeoPaloInsMetTr_MetCoefficienti"
      '
    End Function
    '
  End Class

End Class

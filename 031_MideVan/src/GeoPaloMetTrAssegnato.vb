''' <summary>
''' Resistenza trasversale con resistenza limite per unità di superficie assegnata dall'utente.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetTrAssegnato
  Inherits GeoPaloMetTr

  ''' <summary>
  ''' Assigned limit resistance per unit surface. It defaults to zero, and Controlla flags only
  ''' negative values, so zero is accepted. Plim returns this value for every curve and depth.
  ''' </summary>
  Private m_pl As Double

  Public Overloads Shared Function Nome() As String
    Return "Assegnato"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetTrAssegnato)
    MyBase.New(m)
    m_pl = m.m_pl
  End Sub

  ''' <summary>Resistenza trasversale limite per unità di superficie.</summary>
  Public Property ResistenzaUnitaria As Double
    Get
      Return m_pl
    End Get
    Set(ByVal value As Double)
      m_pl = value
    End Set
  End Property


  ''' <summary>Resistenza trasversale limite per unità di superficie della curva k alla quota iqc.</summary>
  Private Function Plim(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal k As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double
    ' All parameters are ignored. The signature matches the Plim of the other methods, so
    ' CalcolaPl keeps the same loop.
    Return m_pl
  End Function

  ''' <summary>Origine delle curve di calcolo per il terreno dello strato ist.</summary>
  Private Function Mnc(ByVal t As GeoTerreno) As Integer
    ' Returns 0 for any soil, including Nothing. The value is passed both to ControllaDatiPerTr
    ' and to CalcolaTrConSommaPl1.
    Return 0
  End Function

  ''' <summary>
  ''' Fills the limit resistance of every curve at depth index iqc. The values go into the DatiTr
  ''' block of the layer containing that depth, for analysis ida.
  ''' </summary>
  Protected Overrides Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ist As Integer = dp.QcStratoInd(iqc)
    ' The missing layer is reported through the report and the error listener. The method returns
    ' before the index can address TrDati.
    If ist < 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota indicata", orel, eer)
      Return False
    End If
    Dim d As GeoDatiPaloPortate.DatiTr = dp.Portate.TrDati(ist, ida)
    ' Values are cleared before the checks, so a failed check or a liquefiable depth leaves zeros
    ' rather than earlier results.
    For k As Integer = 0 To d.CuNumero - 1
      d.QcPlc(k, iqc) = 0
    Next
    If Not ControllaDatiPerTr(dp, ida, iqc, Mnc(dp.QcStrato(iqc)), orel, eer) Then Return False
    ' A liquefiable depth returns success with zero resistance, so the layer sum is not
    ' interrupted.
    If Not dp.QcLiqOk(iqc) Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If
    ' Each curve gets the same number: with a value of 50 and three curves, the report lists 50,
    ' 50, 50.
    For k As Integer = 0 To d.CuNumero - 1
      d.QcPlc(k, iqc) = Plim(dp, iqc, k, fsic)
    Next
    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("La resistenza trasversale limite per unità di superficie vale ")
      For k As Integer = 0 To d.CuNumero - 1
        If k > 0 Then p.Inserisci(", ")
        p.Inserisci(d.QcPlc(k, iqc), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      Next
      p.Inserisci(".")
    End If
    Return True
  End Function

  Public Overrides Function CalcolaTr(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Same three-step chain as the other methods. The negative index returned by the first step
    ' stops it before the later steps run.
    Dim ida As Integer = CalcolaTrConSommaPl1(dp, ist, Geo.MCalPaloTr.Assegnato, Mnc(dp.StTerreno(ist)), fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaTrConSommaPl2(dp, ist, ida, fsic, orel, eer) Then Return False
    Return CalcolaTrConSommaPl3(dp, ist, ida, fsic, orel, eer)
  End Function

  ''' <summary>
  ''' Any defined soil, rock included, is judged Indicato. cdd is not used because no soil data is
  ''' required.
  ''' </summary>
  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
    Dim t As GeoTerreno = dp.StTerreno(ist)
    If t Is Nothing Then
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    GeoPalo.AggiungiTestoRelIdoneita(Geo.MCalIndicazione.Indicato, rl)
    Return Geo.MCalIndicazione.Indicato
  End Function

  ''' <summary>
  ''' Left empty, so the level does not change the assigned value.
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)

  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Resistenza trasversale limite per unità di superficie assegnata."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    Dim n0 As Integer = aee.NumeroErrori
    ' Only a negative value is reported. The count returned covers just the errors added by this
    ' call.
    If m_pl < 0 Then aee.ErroreNumeroOltreLimiteInf("Resistenza trasversale non valida.", m_pl, 0.0, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetTr
    Return New GeoPaloMetTrAssegnato(Me)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' Needs base equality and the same type. The assigned values are then compared as exact Double
    ' values.
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetTrAssegnato) Then Return False
    Dim o As GeoPaloMetTrAssegnato = CType(obj, GeoPaloMetTrAssegnato)
    Return m_pl = o.m_pl
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    ' The attribute name "pl" must match the one read in ConvertiDaXml.
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetTrAssegnato")
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "pl", m_pl)
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetTrAssegnato", _
      Sub(n As String, v As String)
        Select Case n
          ' Names other than "pl" are ignored.
          Case "pl" : m_pl = XmlConvert.ToDouble(v)
        End Select
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

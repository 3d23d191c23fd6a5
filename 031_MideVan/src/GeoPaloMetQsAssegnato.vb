''' <summary>
''' Portata laterale con attrito laterale unitario assegnato dall'utente, in compressione e in
''' trazione, uguale a tutte le quote del fusto.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsAssegnato
  Inherits GeoPaloMetQs

  ''' <summary>
  ''' User values in compression and tension. Both start at 0, and Controlla rejects only negative
  ''' values, so zero is accepted.
  ''' </summary>
  Private m_fsc As Double
  Private m_fst As Double

  Public Overloads Shared Function Nome() As String
    Return "Assegnato"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetQsAssegnato)
    MyBase.New(m)
    ' Both assigned values are copied, so Clone keeps Equals true.
    m_fsc = m.m_fsc
    m_fst = m.m_fst
  End Sub

  ''' <summary>Attrito laterale unitario in compressione.</summary>
  Public Property AttritoCompressione As Double
    Get
      Return m_fsc
    End Get
    Set(ByVal value As Double)
      m_fsc = value
    End Set
  End Property

  ''' <summary>Attrito laterale unitario in trazione.</summary>
  Public Property AttritoTrazione As Double
    Get
      Return m_fst
    End Get
    Set(ByVal value As Double)
      m_fst = value
    End Set
  End Property


  Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Origin 0 is passed, and only curve 0 is written: the assigned values form a single curve
    ' whatever data the soil holds.
    If Not ControllaDatiPerQs(dp, ida, iqc, 0, orel, eer) Then Return False
    Dim d As GeoDatiPaloPortate.DatiQs = dp.Portate.QsDati(dp.QcStratoInd(iqc), ida)
    ' Nothing is cleared beforehand, so the liquefied branch writes the zeros itself.
    If Not dp.QcLiqOk(iqc) Then
      d.QcFsc(0, iqc) = 0
      d.QcFst(0, iqc) = 0
      If orel IsNot Nothing Then
        Dim p As New RelEParagrafo(orel.Relazione)
        p.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If
    ' Every level gets the same stored pair, whatever the soil or the stress there.
    d.QcFsc(0, iqc) = m_fsc
    d.QcFst(0, iqc) = m_fst
    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("L'attrito laterale unitario assegnato vale ")
      p.Inserisci(m_fsc, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      p.Inserisci(" in compressione e ")
      p.Inserisci(m_fst, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      p.Inserisci(" in trazione.")
    End If
    Return True
  End Function

  Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Same three-step sequence as the other shaft methods, with origin 0.
    Dim ida As Integer = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.Assegnato, 0, fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaQsConSommaFs2(dp, ist, ida, fsic, orel, eer) Then Return False
    Return CalcolaQsConSommaFs3(dp, ist, ida, fsic, orel, eer)
  End Function

  ''' <summary>Sempre indicato, purché lo strato abbia un terreno: i valori sono responsabilità dell'utente.</summary>
  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
    ' Only the presence of a soil is checked; its type and category are not, so any defined soil
    ' is rated Indicato.
    If dp.StTerreno(ist) Is Nothing Then
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    GeoPalo.AggiungiTestoRelIdoneita(Geo.MCalIndicazione.Indicato, rl)
    Return Geo.MCalIndicazione.Indicato
  End Function

  ''' <summary>I valori assegnati non dipendono dal livello.</summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Attrito laterale unitario assegnato, costante lungo il fusto."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    ' Returns the number of errors added; each negative friction value adds one.
    Dim n0 As Integer = aee.NumeroErrori
    If m_fsc < 0 Then aee.ErroreNumeroOltreLimiteInf("Attrito laterale in compressione non valido.", m_fsc, 0.0, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
    If m_fst < 0 Then aee.ErroreNumeroOltreLimiteInf("Attrito laterale in trazione non valido.", m_fst, 0.0, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetQs
    Return New GeoPaloMetQsAssegnato(Me)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetQsAssegnato) Then Return False
    Dim o As GeoPaloMetQsAssegnato = CType(obj, GeoPaloMetQsAssegnato)
    ' Exact comparison of both values, after base equality and type have passed.
    Return m_fsc = o.m_fsc AndAlso m_fst = o.m_fst
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetQsAssegnato")
    ' The attribute names fsc and fst must match those read in ConvertiDaXml.
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "fsc", m_fsc)
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "fst", m_fst)
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetQsAssegnato", _
      Sub(n As String, v As String)
        ' Unknown attributes are ignored, so a missing one leaves that field at its current value.
        Select Case n
          Case "fsc" : m_fsc = XmlConvert.ToDouble(v)
          Case "fst" : m_fst = XmlConvert.ToDouble(v)
        End Select
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

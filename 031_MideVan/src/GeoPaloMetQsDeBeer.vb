''' <summary>
''' Portata laterale dalle prove CPT secondo De Beer: attrito laterale unitario pari alla
''' resistenza di punta divisa per un coefficiente che dipende dal terreno e dalla modalità
''' esecutiva (150 nei terreni a grana grossa e 50 in quelli a grana fine per i pali infissi, 250
''' e 80 per gli altri), non oltre il valore massimo fsmax.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsDeBeer
  Inherits GeoPaloMetQs

  ''' <summary>
  ''' Default cap on the unit side friction. Imposta replaces it with a value between 0.8 and 1.5
  ''' chosen by level. Controlla reports it when it is not positive. It is stored in XML under the
  ''' attribute "fsmax".
  ''' </summary>
  Private m_fsmax As Double = 1.2

  Public Overloads Shared Function Nome() As String
    Return "De Beer"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Copy constructor used by Clone. The base class copies its own state first, then the cap is
  ''' copied.
  ''' </summary>
  Public Sub New(ByVal m As GeoPaloMetQsDeBeer)
    MyBase.New(m)
    m_fsmax = m.m_fsmax
  End Sub

  ''' <summary>Attrito laterale unitario massimo (kg/cm²).</summary>
  Public Property AttritoMassimo As Double
    Get
      Return m_fsmax
    End Get
    Set(ByVal value As Double)
      m_fsmax = value
    End Set
  End Property

  ''' <summary>Coefficiente che divide la resistenza di punta.</summary>
  Public Shared Function Coefficiente(ByVal cat As GeoClasseTerreno.SUCategoria, ByVal tp As Geo.ModEsecPalo) As Double
    ' A screwed pile is grouped with driven piles. Every other execution mode takes the larger
    ' divisors. Any category other than TerraAGranaGrossa gets the fine-grained pair, so a
    ' coarse-grained bored pile gives 250 and a fine-grained driven pile gives 50.
    Dim infisso As Boolean = (tp = Geo.ModEsecPalo.Infisso OrElse tp = Geo.ModEsecPalo.Avvitato)
    If cat = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then Return If(infisso, 150.0, 250.0)
    Return If(infisso, 50.0, 80.0)
  End Function


  ''' <summary>
  ''' Fills the compression and tension side friction of every curve at depth index iqc. The values
  ''' go into the DatiQs block of the layer that contains that depth, for analysis ida. CalcolaQs
  ''' reaches this through the summing steps of the base class.
  ''' </summary>
  Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Solo i valori di questa quota sono azzerati: le altre quote della stessa portata restano.
    If dp.QcStratoInd(iqc) >= 0 Then
      For i As Integer = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = 0
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = 0
      Next
    End If
    ' The 4 matches the value CalcolaQs passes to CalcolaQsConSommaFs1, so the check and the sum
    ' use the same setting.
    If Not ControllaDatiPerQs(dp, ida, iqc, 4, orel, eer) Then Return False
    Dim d As GeoDatiPaloPortate.DatiQs = dp.Portate.QsDati(dp.QcStratoInd(iqc), ida)

    ' A liquefiable depth returns success with the zeros written above. The layer sum then goes on
    ' with no friction at this depth instead of failing.
    If Not dp.QcLiqOk(iqc) Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If

    ' The divisor depends only on the soil at this depth and the pile type, so it is computed once
    ' for all curves.
    Dim eta As Double = Coefficiente(dp.QcStrato(iqc).ClasseTerreno.Categoria, dp.Palo.Tipo)
    For k As Integer = 0 To d.CuNumero - 1
      ' Worked example with a coarse-grained driven pile, eta 150 and cap 1.2: qc 120 gives 0.8,
      ' while qc 300 gives 2.0, which is capped to 1.2. The tension value is the capped
      ' compression value scaled by QsCoeffTraz.
      Dim fs As Double = Math.Min(dp.QcQcCpt(k, iqc) / eta, m_fsmax)
      d.QcFsc(k, iqc) = fs
      d.QcFst(k, iqc) = fs * fsic.QsCoeffTraz
    Next

    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      ' The divisor is printed without decimals, followed by each curve's friction as a pressure
      ' in the report's unit conventions, separated by commas.
      p.Inserisci("L'attrito laterale è la resistenza di punta divisa per " & eta.ToString("N0") & ": ")
      For k As Integer = 0 To d.CuNumero - 1
        If k > 0 Then p.Inserisci(", ")
        p.Inserisci(d.QcFsc(k, iqc), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      Next
      p.Inserisci(".")
    End If

    Return True
  End Function

  Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Runs three summing steps in order. The first returns the analysis index, or a negative value
    ' on failure. The next two need that index, and the chain stops at the first failure.
    Dim ida As Integer = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.DeBeer, 4, fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaQsConSommaFs2(dp, ist, ida, fsic, orel, eer) Then Return False
    Return CalcolaQsConSommaFs3(dp, ist, ida, fsic, orel, eer)
  End Function

  ''' <summary>
  ''' Writes the method name and suitability to rl. An undefined soil or a soil type other than
  ''' Terreno gives NonIndicato. Coarse-grained soil gives Indicato and every other category gives
  ''' Cautela.
  ''' </summary>
  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
    Dim t As GeoTerreno = dp.StTerreno(ist)
    If t Is Nothing Then
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    If t.Tipo <> Geo.TipoTerreno.Terreno Then
      GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If

    Dim ind As Geo.MCalIndicazione = Geo.MCalIndicazione.Cautela
    If t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then ind = Geo.MCalIndicazione.Indicato
    GeoPalo.AggiungiTestoRelIdoneita(ind, rl)
    ' The suitability text has already been written. When cdd is set and no CPT test exists, the
    ' report shows both the suitability and this error, and the result becomes NonIndicato.
    If cdd AndAlso dp.ProvaCPTNumero <= 0 Then
      GeoPalo.AggiungiTestoRelErrore("Non sono definite prove CPT.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    Return ind
  End Function

  ''' <summary>Valore massimo dell'attrito tra 0.8 e 1.5 kg/cm² secondo il livello.</summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    ' dp and ist are not used; only the level decides the cap.
    m_fsmax = Util.CalcolaLivello(0.8, 1.5, liv)
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    ' With ns set it returns the bare name. Otherwise it wraps the name in quotes after "Metodo".
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Attrito laterale dalla resistenza di punta delle prove CPT (De Beer)."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    ' Counting from the listener's current total means errors already recorded by other checks are
    ' left out of the returned number.
    Dim n0 As Integer = aee.NumeroErrori
    If m_fsmax <= 0 Then aee.ErroreNumeroOltreLimiteInf("Attrito laterale massimo non valido.", m_fsmax, 0.0, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetQs
    Return New GeoPaloMetQsDeBeer(Me)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' Needs base equality and the same concrete type. The caps are then compared as exact Double
    ' values.
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetQsDeBeer) Then Return False
    Dim o As GeoPaloMetQsDeBeer = CType(obj, GeoPaloMetQsDeBeer)
    Return m_fsmax = o.m_fsmax
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    ' Writes the element name and the "fsmax" attribute before the base content. ConvertiDaXml
    ' expects the same element and attribute names, so they must change together.
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetQsDeBeer")
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "fsmax", m_fsmax)
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetQsDeBeer", _
      Sub(n As String, v As String)
        Select Case n
          ' Attribute names other than "fsmax" are ignored. XmlConvert parses the value
          ' independently of the current culture.
          Case "fsmax" : m_fsmax = XmlConvert.ToDouble(v)
        End Select
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

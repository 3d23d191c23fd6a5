''' <summary>
''' Metodo beta (tensioni efficaci): attrito laterale unitario fs = c' + K s'v tan(delta), con K
''' pari a K0 = (1 - sen fi) OCR^0.5 per il rapporto K/K0 e delta pari a fi per il rapporto
''' delta/fi.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsBeta
  Inherits GeoPaloMetQs

  ''' <summary>
  ''' K/K0 ratio, default 1. Imposta resets it from the level and adds 30% for driven piles.
  ''' </summary>
  Private m_kk0 As Double = 1.0
  ''' <summary>
  ''' delta/fi ratio, default 0.75; Controlla requires it to lie between 0 and 1.
  ''' </summary>
  Private m_df As Double = 0.75

  Public Overloads Shared Function Nome() As String
    Return "Metodo beta"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetQsBeta)
    MyBase.New(m)
    m_kk0 = m.m_kk0
    m_df = m.m_df
  End Sub

  ''' <summary>Rapporto tra il coefficiente di spinta sul fusto e quello a riposo.</summary>
  Public Property RapportoKK0 As Double
    Get
      Return m_kk0
    End Get
    Set(ByVal value As Double)
      m_kk0 = value
    End Set
  End Property

  ''' <summary>Rapporto tra l'angolo di attrito palo-terreno e l'angolo di resistenza al taglio.</summary>
  Public Property RapportoDeltaFi As Double
    Get
      Return m_df
    End Get
    Set(ByVal value As Double)
      m_df = value
    End Set
  End Property


  Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Solo i valori di questa quota sono azzerati: le altre quote della stessa portata restano.
    If dp.QcStratoInd(iqc) >= 0 Then
      For i As Integer = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = 0
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = 0
      Next
    End If
    ' Origin 1 matches the cohesion-friction data this method reads. The check follows the
    ' clearing, so a failure leaves zeros.
    If Not ControllaDatiPerQs(dp, ida, iqc, 1, orel, eer) Then Return False
    Dim d As GeoDatiPaloPortate.DatiQs = dp.Portate.QsDati(dp.QcStratoInd(iqc), ida)

    If Not dp.QcLiqOk(iqc) Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If

    Dim t As GeoTerreno = dp.QcStrato(iqc)
    Dim s1v As Double = dp.QcTensSigma1v(iqc)
    ' OCR defaults to 1 when undefined and is shared by all curves, unlike fi and c.
    Dim ocr As Double = 1.0
    If t.OCRDef Then ocr = t.OCR
    For k As Integer = 0 To d.CuNumero - 1
      Dim fi As Double = t.Fi(k)
      Dim c As Double = t(k)
      ' Both parameters are corrected before K0 is computed, so K also uses the corrected angle.
      If fsic.UsaFsTerreno Then
        fi = fsic.FsTerreno.FiCorretto(fi)
        c = fsic.FsTerreno.CoeCorretto(c)
      End If
      Dim kk As Double = m_kk0 * Geo.K0Jaky(fi, ocr, 0.5)
      ' Example: c = 0, fi = 30°, K0 = 0.5, K/K0 = 1, s'v = 100 and delta/fi = 0.75 give delta =
      ' 22.5° and fs = 0.5 × 100 × 0.414 ≈ 20.7.
      Dim fs As Double = c + kk * s1v * Math.Tan(m_df * fi * Math.PI / 180.0)
      d.QcFsc(k, iqc) = fs
      ' Tension is the compression value, cohesion included, scaled by QsCoeffTraz.
      d.QcFst(k, iqc) = fs * fsic.QsCoeffTraz
    Next

    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("Con il coefficiente di spinta K e l'angolo di attrito palo-terreno delta, l'attrito laterale vale ")
      For k As Integer = 0 To d.CuNumero - 1
        If k > 0 Then p.Inserisci(", ")
        p.Inserisci(d.QcFsc(k, iqc), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      Next
      p.Inserisci(".")
    End If

    Return True
  End Function

  Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ida As Integer = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.MetodoBeta, 1, fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaQsConSommaFs2(dp, ist, ida, fsic, orel, eer) Then Return False
    Return CalcolaQsConSommaFs3(dp, ist, ida, fsic, orel, eer)
  End Function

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
    ' With cdd set, at least one cohesion value and one friction value must exist. The suitability
    ' text is written before this check.
    If cdd AndAlso Math.Min(t.CoeNumero, t.FiNumero) <= 0 Then
      GeoPalo.AggiungiTestoRelErrore("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    Return ind
  End Function

  ''' <summary>
  ''' Rapporto K/K0 tra 0.7 e 1.2 e delta/fi tra 0.67 e 1 secondo il livello; per i pali infissi
  ''' K/K0 è aumentato del 30%.
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    m_kk0 = Util.CalcolaLivello(0.7, 1.2, liv)
    ' Only Infisso gets the increase; screwed piles do not. The factor applies after the level, so
    ' a level value of 1.2 becomes 1.56.
    If dp.Palo.Tipo = Geo.ModEsecPalo.Infisso Then m_kk0 *= 1.3
    m_df = Util.CalcolaLivello(0.67, 1.0, liv)
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Attrito laterale in tensioni efficaci: fs = c' + K s'v tan(delta)."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    Dim n0 As Integer = aee.NumeroErrori
    ' K/K0 has only a lower limit, so the 1.3 increase never triggers this check. delta/fi must
    ' stay between 0 and 1.
    If m_kk0 < 0 Then aee.ErroreNumeroOltreLimiteInf("Rapporto K/K0 non valido.", m_kk0, 0.0, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
    If m_df < 0 OrElse m_df > 1 Then aee.ErroreNumeroOltreLimiti("Rapporto delta/fi non valido.", m_df, 0.0, 1.0, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetQs
    Return New GeoPaloMetQsBeta(Me)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetQsBeta) Then Return False
    Dim o As GeoPaloMetQsBeta = CType(obj, GeoPaloMetQsBeta)
    ' Both ratios are compared exactly, after base equality and type have passed.
    Return m_kk0 = o.m_kk0 AndAlso m_df = o.m_df
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetQsBeta")
    ' The attribute names kk0 and df must match those read in ConvertiDaXml.
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "kk0", m_kk0)
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "df", m_df)
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetQsBeta", _
      Sub(n As String, v As String)
        Select Case n
          ' Unknown attributes are ignored, so a missing one leaves that ratio at its current
          ' value.
          Case "kk0" : m_kk0 = XmlConvert.ToDouble(v)
          Case "df" : m_df = XmlConvert.ToDouble(v)
        End Select
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

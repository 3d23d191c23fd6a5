''' <summary>
''' Portata di base dei pali nei terreni non coesivi dalle prove CPT secondo Jamiolkowski e
''' Lancellotta (1988): qb = kc qc, con qc alla base, kc = 0.1 per i pali trivellati e 0.3
''' per quelli infissi.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQbJamLan
  Inherits GeoPaloMetQb

  Public Overloads Shared Function Nome() As String
    Return "Jamiolkowski e Lancellotta"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetQbJamLan)
    MyBase.New(m)
  End Sub


  ''' <summary>Portata di base unitaria della curva k alla quota di calcolo iqc.</summary>
  Private Function Qlim(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal k As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double
    ' kc is 0.1 for any execution type except driven (Infisso) or screwed (Avvitato), which get
    ' 0.3.
    Dim kc As Double = 0.1
    If dp.Palo.Tipo = Geo.ModEsecPalo.Infisso OrElse dp.Palo.Tipo = Geo.ModEsecPalo.Avvitato Then kc = 0.3
    ' The value is kc times the CPT tip resistance of curve k at level iqc. For example, qc = 10
    ' gives 1.0 for a bored pile and 3.0 for a driven one.
    Return kc * dp.QcQcCpt(k, iqc)
  End Function

  ''' <summary>Origine delle curve di calcolo per il terreno alla quota iqc.</summary>
  Private Function Mnc(ByVal dp As GeoDatiPalo, ByVal iqc As Integer) As Integer
    ' The curve origin is the constant 4 whatever the level; the base and enlargement checks use
    ' the same value.
    Return 4
  End Function

  ' Riempie le portate unitarie delle curve e ne scrive i valori nella relazione.
  Private Function CalcolaUnitarie(ByVal dp As GeoDatiPalo, ByVal d As GeoDatiPaloPortate.DatiQb, ByVal iqc As Integer, ByVal liq As Boolean, _
                                   ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
    ' When QcMedLiqOk over the influence zone is False, the report gets the liquefaction note and
    ' no value is written; the curves keep the reset done by the caller.
    If Not liq Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If
    ' Each curve index gets its own value, so curves with different qc profiles give different
    ' results.
    For k As Integer = 0 To d.CuNumero - 1
      d(k) = Qlim(dp, iqc, k, fsic)
    Next
    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("La portata unitaria di base vale ")
      For k As Integer = 0 To d.CuNumero - 1
        If k > 0 Then p.Inserisci(", ")
        p.Inserisci(d(k), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      Next
      p.Inserisci(".")
    End If
    Return True
  End Function

  ''' <summary>
  ''' Order: reset the base entry ida, check the data at PaQc1 with curve origin 4, then compute
  ''' with the liquefaction flag of zone PaQcZInfQb0..PaQcZInfQb1.
  ''' </summary>
  Protected Overrides Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QbDati(ida)
    d.AzzeraPortate()
    If Not ControllaDatiPerQb(dp, ida, Mnc(dp, dp.PaQc1), orel, eer) Then Return False
    Return CalcolaUnitarie(dp, d, dp.PaQc1, dp.QcMedLiqOk(dp.PaQcZInfQb0, dp.PaQcZInfQb1), fsic, orel)
  End Function

  ''' <summary>
  ''' Enlargement version of CalcolaPl. Level and zone bounds come from annular enlargement iaac.
  ''' </summary>
  Protected Overrides Function CalcolaPlaac(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QaacDati(iaac, ida)
    d.AzzeraPortate()
    If Not ControllaDatiPerQaac(dp, ida, iaac, Mnc(dp, dp.QaacQc(iaac)), orel, eer) Then Return False
    Return CalcolaUnitarie(dp, d, dp.QaacQc(iaac), dp.QcMedLiqOk(dp.QaacQcQb0(iaac), dp.QaacQcQb1(iaac)), fsic, orel)
  End Function

  Public Overrides Function CalcolaQb(ByVal dp As GeoDatiPalo, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Without soil at the base level, the error goes to both the report and the listener, and the
    ' calculation stops.
    If dp.PaQc1 < 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota di base del palo", orel, eer)
      Return False
    End If
    ' The ida returned by phase 1 must be non-negative before phases 2 and 3 run.
    Dim ida As Integer = CalcolaQbConAreaBase1(dp, Geo.MCalPaloQb.JamiolkowskiLancellotta, Mnc(dp, dp.PaQc1), fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaQbConAreaBase2(dp, ida, fsic, orel, eer) Then Return False
    Return CalcolaQbConAreaBase3(dp, ida, fsic, orel, eer)
  End Function

  Public Overrides Function CalcolaQaac(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Same guard as CalcolaQb, but for the level of enlargement iaac.
    If dp.QaacQc(iaac) < 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota dell'allargamento anulare", orel, eer)
      Return False
    End If
    Dim ida As Integer = CalcolaQaacConAreaBase1(dp, iaac, Geo.MCalPaloQb.JamiolkowskiLancellotta, Mnc(dp, dp.QaacQc(iaac)), fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaQaacConAreaBase2(dp, iaac, ida, fsic, orel, eer) Then Return False
    Return CalcolaQaacConAreaBase3(dp, iaac, ida, fsic, orel, eer)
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
    Dim ind As Geo.MCalIndicazione = Geo.MCalIndicazione.NonIndicato
    ' Only coarse-grained soil can be rated. It starts at Cautela and rises to Indicato for bored
    ' (Trivellato) or continuous flight auger (ElicaContinua) piles. Every other class stays
    ' NonIndicato.
    If t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
      ind = Geo.MCalIndicazione.Cautela
      If dp.Palo.Tipo = Geo.ModEsecPalo.Trivellato OrElse dp.Palo.Tipo = Geo.ModEsecPalo.ElicaContinua Then ind = Geo.MCalIndicazione.Indicato
    End If
    ' When cdd is set and no CPT test exists, the result is NonIndicato whatever the soil class,
    ' and the error replaces the suitability text.
    If cdd AndAlso dp.ProvaCPTNumero <= 0 Then
      GeoPalo.AggiungiTestoRelErrore("Non sono definite prove CPT.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    GeoPalo.AggiungiTestoRelIdoneita(ind, rl)
    Return ind
  End Function

  ''' <summary>
  ''' No parameters to set.
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)

  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Portata di base dalla resistenza di punta delle prove CPT (Jamiolkowski e Lancellotta, 1988)."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  ''' <summary>
  ''' With no parameters to check, the count difference is 0 unless the listener changes by some
  ''' other route.
  ''' </summary>
  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    Dim n0 As Integer = aee.NumeroErrori

    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetQb
    Return New GeoPaloMetQbJamLan(Me)
  End Function

  ''' <summary>
  ''' No fields of its own, so equality is base equality plus same type.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetQbJamLan) Then Return False
    Return True
  End Function

  ''' <summary>
  ''' The element carries no attributes of its own; all content comes from the base class.
  ''' </summary>
  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetQbJamLan")
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    ' The attribute callback is empty, so every attribute is ignored at this level.
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetQbJamLan", _
      Sub(n As String, v As String)
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

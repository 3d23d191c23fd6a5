''' <summary>
''' Portata di base in roccia: qb = kr qu, con qu resistenza a compressione monoassiale e kr
''' decrescente con la fratturazione dell'ammasso (2.5 per la roccia intatta, 0.5 per quella
''' completamente fratturata).
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQbRoccia
  Inherits GeoPaloMetQb

  Public Overloads Shared Function Nome() As String
    Return "Roccia"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetQbRoccia)
    MyBase.New(m)
  End Sub

  ''' <summary>Coefficiente kr per lo stato di fratturazione dell'ammasso.</summary>
  Public Shared Function Coefficiente(ByVal cc As GeoClasseRoccia.CRClasseContinuita) As Double
    ' Maps the fracturing class to kr, stepping 2.5, 2.0, 1.5, 1.0. Case Else gives 0.5 to
    ' CompletamenteFratturata and to every value not listed.
    Select Case cc
      Case GeoClasseRoccia.CRClasseContinuita.Intatta : Return 2.5
      Case GeoClasseRoccia.CRClasseContinuita.PocoFratturata : Return 2.0
      Case GeoClasseRoccia.CRClasseContinuita.Fratturata : Return 1.5
      Case GeoClasseRoccia.CRClasseContinuita.MoltoFratturata : Return 1.0
      Case Else : Return 0.5
    End Select
  End Function


  ''' <summary>Portata di base unitaria della curva k alla quota di calcolo iqc.</summary>
  Private Function Qlim(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal k As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double
    ' The layer at iqc supplies both qu of curve k and the rock class that selects kr.
    Dim t As GeoTerreno = dp.QcStrato(iqc)
    Dim qu As Double = t.Qu(k)
    ' qu is corrected first when terrain safety factors are active, then multiplied by kr.
    If fsic.UsaFsTerreno Then qu = fsic.FsTerreno.QuCorretto(qu)
    ' For example, a Fratturata mass with qu = 20 gives 1.5·20 = 30.
    Return Coefficiente(t.ClasseRoccia.ClasseContinuita) * qu
  End Function

  ''' <summary>Origine delle curve di calcolo per il terreno alla quota iqc.</summary>
  Private Function Mnc(ByVal dp As GeoDatiPalo, ByVal iqc As Integer) As Integer
    ' The curve origin is the constant 5 whatever the level.
    Return 5
  End Function

  ' Riempie le portate unitarie delle curve e ne scrive i valori nella relazione.
  Private Function CalcolaUnitarie(ByVal dp As GeoDatiPalo, ByVal d As GeoDatiPaloPortate.DatiQb, ByVal iqc As Integer, ByVal liq As Boolean, _
                                   ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
    ' When QcMedLiqOk is False, the report gets the liquefaction note and no value is written; the
    ' curves keep the caller's reset.
    If Not liq Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If
    ' One value per curve; with CuNumero = 0 nothing is computed.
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
  ''' Reset, check the data at PaQc1 with origin 5, then compute with the base zone's liquefaction
  ''' flag.
  ''' </summary>
  Protected Overrides Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QbDati(ida)
    d.AzzeraPortate()
    If Not ControllaDatiPerQb(dp, ida, Mnc(dp, dp.PaQc1), orel, eer) Then Return False
    Return CalcolaUnitarie(dp, d, dp.PaQc1, dp.QcMedLiqOk(dp.PaQcZInfQb0, dp.PaQcZInfQb1), fsic, orel)
  End Function

  ''' <summary>
  ''' Same sequence for annular enlargement iaac, at its own level and zone bounds.
  ''' </summary>
  Protected Overrides Function CalcolaPlaac(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QaacDati(iaac, ida)
    d.AzzeraPortate()
    If Not ControllaDatiPerQaac(dp, ida, iaac, Mnc(dp, dp.QaacQc(iaac)), orel, eer) Then Return False
    Return CalcolaUnitarie(dp, d, dp.QaacQc(iaac), dp.QcMedLiqOk(dp.QaacQcQb0(iaac), dp.QaacQcQb1(iaac)), fsic, orel)
  End Function

  Public Overrides Function CalcolaQb(ByVal dp As GeoDatiPalo, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' No soil at the base: report and stop before phase 1.
    If dp.PaQc1 < 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota di base del palo", orel, eer)
      Return False
    End If
    ' Phase 1 returns ida, or a negative value on failure; the phases must run in this order.
    Dim ida As Integer = CalcolaQbConAreaBase1(dp, Geo.MCalPaloQb.Roccia, Mnc(dp, dp.PaQc1), fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaQbConAreaBase2(dp, ida, fsic, orel, eer) Then Return False
    Return CalcolaQbConAreaBase3(dp, ida, fsic, orel, eer)
  End Function

  Public Overrides Function CalcolaQaac(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' No soil at the enlargement level: report and stop.
    If dp.QaacQc(iaac) < 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota dell'allargamento anulare", orel, eer)
      Return False
    End If
    Dim ida As Integer = CalcolaQaacConAreaBase1(dp, iaac, Geo.MCalPaloQb.Roccia, Mnc(dp, dp.QaacQc(iaac)), fsic, orel, eer)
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
    ' Only rock layers qualify; loose soils get NonIndicato.
    If t.Tipo <> Geo.TipoTerreno.Roccia Then
      GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo alla roccia.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    Dim ind As Geo.MCalIndicazione = Geo.MCalIndicazione.Indicato
    ' Rock starts at Indicato, and only CompletamenteFratturata lowers it to Cautela.
    If t.ClasseRoccia.ClasseContinuita = GeoClasseRoccia.CRClasseContinuita.CompletamenteFratturata Then ind = Geo.MCalIndicazione.Cautela
    ' The suitability text is written before the qu check, so with cdd set and no qu values the
    ' report shows the rating followed by the error.
    GeoPalo.AggiungiTestoRelIdoneita(ind, rl)
    If cdd AndAlso t.QuNumero <= 0 Then
      GeoPalo.AggiungiTestoRelErrore("Non sono definiti valori di resistenza a compressione monoassiale.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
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
    Dim d As String = "Portata di base in roccia dalla resistenza a compressione monoassiale."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  ''' <summary>
  ''' Nothing to check; the returned count difference is 0.
  ''' </summary>
  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    Dim n0 As Integer = aee.NumeroErrori

    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetQb
    Return New GeoPaloMetQbRoccia(Me)
  End Function

  ''' <summary>
  ''' No fields of its own: base equality plus same type.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetQbRoccia) Then Return False
    Return True
  End Function

  ''' <summary>
  ''' The element has no attributes of its own; the base class writes the content.
  ''' </summary>
  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetQbRoccia")
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    ' Every attribute is ignored at this level; the inner content goes to the base reader.
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetQbRoccia", _
      Sub(n As String, v As String)
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

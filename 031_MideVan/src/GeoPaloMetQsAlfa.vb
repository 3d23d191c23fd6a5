''' <summary>
''' Metodo alfa (tensioni totali, terreni coesivi): attrito laterale unitario fs = alfa Su, con
''' alfa = 0.5 psi^-0.5 per psi = Su/s'v fino a 1 e 0.5 psi^-0.25 oltre (API), non oltre 1.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsAlfa
  Inherits GeoPaloMetQs

  Public Overloads Shared Function Nome() As String
    Return "Metodo alfa"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetQsAlfa)
    MyBase.New(m)
  End Sub

  ''' <summary>Coefficiente alfa dal rapporto psi tra resistenza non drenata e tensione verticale efficace.</summary>
  Public Shared Function Alfa(ByVal su As Double, ByVal s1v As Double) As Double
    ' Senza tensione verticale psi è infinito e alfa tende a zero.
    If su <= 0 OrElse s1v <= 0 Then Return 0.0
    ' psi = su / s'v, and both branches give 0.5 at psi = 1, so alfa is continuous there.
    ' Examples: su = 50 and s'v = 100 give psi = 0.5 and alfa = 0.5 × 1.414 ≈ 0.707; psi = 4 gives
    ' 0.5 × 0.707 ≈ 0.354.
    Dim psi As Double = su / s1v
    Dim a As Double
    If psi <= 1.0 Then
      a = 0.5 * Math.Pow(psi, -0.5)
    Else
      a = 0.5 * Math.Pow(psi, -0.25)
    End If
    ' The cap applies for psi below 0.25: at 0.25 alfa is exactly 1, and psi = 0.1 would give 1.58
    ' before capping.
    Return Math.Min(a, 1.0)
  End Function


  Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Solo i valori di questa quota sono azzerati: le altre quote della stessa portata restano.
    If dp.QcStratoInd(iqc) >= 0 Then
      For i As Integer = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = 0
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = 0
      Next
    End If
    ' Origin 2 is always passed, matching the undrained data this method reads. The check follows
    ' the clearing, so a failure leaves the level at zero.
    If Not ControllaDatiPerQs(dp, ida, iqc, 2, orel, eer) Then Return False
    Dim d As GeoDatiPaloPortate.DatiQs = dp.Portate.QsDati(dp.QcStratoInd(iqc), ida)

    ' Liquefied levels keep the zeros written above and still count as success.
    If Not dp.QcLiqOk(iqc) Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If

    ' s'v is taken once per level and shared by all curves; only su changes with k.
    Dim t As GeoTerreno = dp.QcStrato(iqc)
    Dim s1v As Double = dp.QcTensSigma1v(iqc)
    For k As Integer = 0 To d.CuNumero - 1
      Dim su As Double = t.Su(k)
      ' The correction comes before Alfa, so psi is formed with the corrected su as well.
      If fsic.UsaFsTerreno Then su = fsic.FsTerreno.SuCorretto(su)
      Dim fs As Double = Alfa(su, s1v) * su
      d.QcFsc(k, iqc) = fs
      ' Tension is the compression value scaled by QsCoeffTraz, for each curve.
      d.QcFst(k, iqc) = fs * fsic.QsCoeffTraz
    Next

    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("Con il coefficiente alfa dal rapporto tra resistenza non drenata e tensione verticale efficace, l'attrito laterale vale ")
      For k As Integer = 0 To d.CuNumero - 1
        If k > 0 Then p.Inserisci(", ")
        p.Inserisci(d.QcFsc(k, iqc), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      Next
      p.Inserisci(".")
    End If

    Return True
  End Function

  Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Same three-step sequence as the other shaft methods, with origin 2 fixed whatever the
    ' stratum's soil.
    Dim ida As Integer = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.MetodoAlfa, 2, fsic, orel, eer)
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

    ' Starts as NonIndicato, so any category other than fine-grained or highly organic stays
    ' unsuitable. The highly organic test comes second and gives Cautela.
    Dim ind As Geo.MCalIndicazione = Geo.MCalIndicazione.NonIndicato
    If t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine Then ind = Geo.MCalIndicazione.Indicato
    If t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica Then ind = Geo.MCalIndicazione.Cautela
    GeoPalo.AggiungiTestoRelIdoneita(ind, rl)
    ' When cdd is set, missing Su values override the rating, even though the suitability text has
    ' already been written to rl.
    If cdd AndAlso t.SuNumero <= 0 Then
      GeoPalo.AggiungiTestoRelErrore("Non sono definiti valori di resistenza al taglio non drenata.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    Return ind
  End Function

  ''' <summary>
  ''' No parameter depends on the level.
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Attrito laterale in tensioni totali per i terreni coesivi: fs = alfa Su (API)."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    ' No parameters of its own, so no errors are added.
    Return 0
  End Function

  Public Overrides Function Clone() As GeoPaloMetQs
    Return New GeoPaloMetQsAlfa(Me)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetQsAlfa) Then Return False
    ' No fields of its own, so base equality plus the exact type decides.
    Return True
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetQsAlfa")
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    ' No attributes of its own; only the base content is read.
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetQsAlfa", _
      Sub(n As String, v As String)
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

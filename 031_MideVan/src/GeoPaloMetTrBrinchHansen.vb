''' <summary>
''' Resistenza trasversale secondo Brinch Hansen (1961): pu = Kq s'v + Kc c', con coefficienti
''' che dipendono dall'angolo di resistenza al taglio e dalla profondità relativa.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetTrBrinchHansen
  Inherits GeoPaloMetTr

  Public Overloads Shared Function Nome() As String
    Return "Brinch Hansen"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetTrBrinchHansen)
    ' There are no fields of its own, so only the base state is copied.
    MyBase.New(m)
  End Sub

  ''' <summary>
  ''' Coefficienti Kq e Kc di Brinch Hansen (1961) per l'angolo fi in gradi e la profondità
  ''' relativa zd = z/D, interpolati tra i valori in superficie e a grande profondità.
  ''' </summary>
  Public Shared Sub Coefficienti(ByVal fi As Double, ByVal zd As Double, ByRef kq As Double, ByRef kc As Double)
    ' The angle is converted from degrees to radians. The method computes surface coefficients
    ' (kq0, kc0) and deep coefficients (kqi, kci), then blends them with a hyperbola in zd. zd
    ' equal to 0 returns the surface values, and growing zd approaches the deep values; aq and ac
    ' set how fast this happens.
    Dim f As Double = fi * Math.PI / 180.0
    Dim t45p As Double = Math.Tan(Math.PI / 4.0 + f / 2.0), t45m As Double = Math.Tan(Math.PI / 4.0 - f / 2.0)
    Dim tf As Double = Math.Tan(f)
    Dim nc As Double = 2.0 + Math.PI
    ' With fi equal to 0 the tangent is zero, so the division is skipped and nc keeps 2 + π. kc0
    ' is handled the same way below.
    If fi > 0 Then nc = (Math.Exp(Math.PI * tf) * t45p * t45p - 1.0) / tf
    Dim dc As Double = 1.58 + 4.09 * Math.Pow(tf, 4)
    Dim k0 As Double = 1.0 - Math.Sin(f)
    Dim kq0 As Double = Math.Exp((Math.PI / 2.0 + f) * tf) * Math.Cos(f) * t45p - Math.Exp(-(Math.PI / 2.0 - f) * tf) * Math.Cos(f) * t45m
    Dim kqi As Double = nc * dc * k0 * tf
    Dim kc0 As Double = 2.0 + Math.PI
    If fi > 0 Then kc0 = (Math.Exp((Math.PI / 2.0 + f) * tf) * Math.Cos(f) * t45p - 1.0) / tf
    Dim kci As Double = nc * dc
    Dim aq As Double = 0.0
    ' aq stays 0 when kqi does not exceed kq0, and kq then equals kq0 at every depth. Worked
    ' example with fi equal to 0: kq0 and kqi are both 0, so kq is 0. kc0 is 5.14 and kci is 8.12,
    ' so ac is about 2.44. At zd equal to 1, kc is about 7.26.
    If kqi > kq0 Then aq = kq0 / (kqi - kq0) * k0 * Math.Sin(f) / Math.Sin(Math.PI / 4.0 + f / 2.0)
    Dim ac As Double = kc0 / (kci - kc0) * 2.0 * Math.Sin(Math.PI / 4.0 + f / 2.0)
    kq = (kq0 + kqi * aq * zd) / (1.0 + aq * zd)
    kc = (kc0 + kci * ac * zd) / (1.0 + ac * zd)
  End Sub


  ''' <summary>Resistenza trasversale limite per unità di superficie della curva k alla quota iqc.</summary>
  Private Function Plim(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal k As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double
    ' The depth below PaTerZ0 is clamped at zero. The diameter has a tiny floor so z divided by dd
    ' never divides by zero.
    Dim z As Double = Math.Max(dp.PaTerZ0 - dp.QcZ(iqc).Coordinata, 0.0)
    Dim dd As Double = Math.Max(dp.QcDiamPaloTr(iqc), 0.000001)
    Dim t As GeoTerreno = dp.QcStrato(iqc)
    Dim fi As Double = t.Fi(k)
    ' Cohesion is read through the soil's default indexer with curve k. Both values go through the
    ' soil safety factors when the options ask for it.
    Dim c As Double = t(k)
    If fsic.UsaFsTerreno Then
      fi = fsic.FsTerreno.FiCorretto(fi)
      c = fsic.FsTerreno.CoeCorretto(c)
    End If
    Dim kq, kc As Double
    Coefficienti(fi, z / dd, kq, kc)
    ' The limit is kq times the vertical stress at this depth, plus kc times the (possibly
    ' corrected) cohesion.
    Return kq * dp.QcTensSigma1v(iqc) + kc * c
  End Function

  ''' <summary>Origine delle curve di calcolo per il terreno dello strato ist.</summary>
  Private Function Mnc(ByVal t As GeoTerreno) As Integer
    ' Returns 1 for any soil. The value is used for the data check and by the first summing step.
    Return 1
  End Function

  Protected Overrides Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ist As Integer = dp.QcStratoInd(iqc)
    If ist < 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota indicata", orel, eer)
      Return False
    End If
    Dim d As GeoDatiPaloPortate.DatiTr = dp.Portate.TrDati(ist, ida)
    For k As Integer = 0 To d.CuNumero - 1
      d.QcPlc(k, iqc) = 0
    Next
    ' The check runs after clearing, so a rejected depth keeps zero resistance.
    If Not ControllaDatiPerTr(dp, ida, iqc, Mnc(dp.QcStrato(iqc)), orel, eer) Then Return False
    If Not dp.QcLiqOk(iqc) Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If
    For k As Integer = 0 To d.CuNumero - 1
      ' Each curve uses its own friction angle and cohesion, so the values in the report can
      ' differ curve by curve.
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
    ' Same three-step chain as the other methods, stopping at the first failure.
    Dim ida As Integer = CalcolaTrConSommaPl1(dp, ist, Geo.MCalPaloTr.BrinchHansen, Mnc(dp.StTerreno(ist)), fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaTrConSommaPl2(dp, ist, ida, fsic, orel, eer) Then Return False
    Return CalcolaTrConSommaPl3(dp, ist, ida, fsic, orel, eer)
  End Function

  ''' <summary>
  ''' Only soils of type Terreno are judged Indicato; other types get NonIndicato.
  ''' </summary>
  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
    Dim t As GeoTerreno = dp.StTerreno(ist)
    If t Is Nothing Then
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    Dim ind As Geo.MCalIndicazione = Geo.MCalIndicazione.NonIndicato
    If t.Tipo = Geo.TipoTerreno.Terreno Then ind = Geo.MCalIndicazione.Indicato
    GeoPalo.AggiungiTestoRelIdoneita(ind, rl)
    ' Math.Min fails the check when either the cohesion count or the friction angle count is zero.
    ' The check applies only when cdd is set.
    If cdd AndAlso Math.Min(t.CoeNumero, t.FiNumero) <= 0 Then
      GeoPalo.AggiungiTestoRelErrore("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    Return ind
  End Function

  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)

  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Resistenza trasversale secondo Brinch Hansen (1961)."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    ' There are no parameters to check, so nothing is added and the result is zero.
    Dim n0 As Integer = aee.NumeroErrori

    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetTr
    Return New GeoPaloMetTrBrinchHansen(Me)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' With no fields of its own, base equality plus the type test decide the result.
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetTrBrinchHansen) Then Return False
    Return True
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetTrBrinchHansen")
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    ' The attribute handler is empty because the method stores no attributes of its own.
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetTrBrinchHansen", _
      Sub(n As String, v As String)
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

''' <summary>
''' Portata laterale secondo le raccomandazioni AGI (1984). Nei terreni a grana grossa fs = K
''' s'v tan(delta), con K = 1 per i pali infissi e 0.5 per gli altri e delta pari a 3/4 fi per
''' i fusti prefabbricati o metallici e a fi per i getti in opera; nei terreni a grana fine fs =
''' alfa Su, con alfa decrescente con Su (Su in kg/cm²).
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsAgi
  Inherits GeoPaloMetQs

  Public Overloads Shared Function Nome() As String
    Return "AGI"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetQsAgi)
    MyBase.New(m)
  End Sub

  ''' <summary>Coefficiente alfa delle raccomandazioni AGI per la resistenza non drenata su (kg/cm²).</summary>
  Public Shared Function Alfa(ByVal su As Double, ByVal tp As Geo.ModEsecPalo) As Double
    ' Screwed piles are grouped with driven ones, as in CoeffSpinta. Band limits are inclusive: su
    ' = 0.25 falls in the first band and su = 0.3 in the second, where a bored pile gets 0.8, so
    ' fs = 0.8 × 0.3 = 0.24.
    Dim infisso As Boolean = (tp = Geo.ModEsecPalo.Infisso OrElse tp = Geo.ModEsecPalo.Avvitato)
    If su <= 0.25 Then Return If(infisso, 1.0, 0.9)
    If su <= 0.5 Then Return If(infisso, 0.85, 0.8)
    If su <= 0.75 Then Return If(infisso, 0.65, 0.6)
    Return If(infisso, 0.5, 0.4)
  End Function

  ''' <summary>Coefficiente di spinta sul fusto nei terreni a grana grossa.</summary>
  Public Shared Function CoeffSpinta(ByVal tp As Geo.ModEsecPalo) As Double
    ' Same driven/screwed grouping as Alfa; every other execution type, micropiles included, gets
    ' 0.5.
    If tp = Geo.ModEsecPalo.Infisso OrElse tp = Geo.ModEsecPalo.Avvitato Then Return 1.0
    Return 0.5
  End Function

  ''' <summary>Rapporto delta/fi secondo il materiale del fusto.</summary>
  Public Shared Function RapportoDeltaFi(ByVal tm As Geo.TipoMatAttrito) As Double
    Select Case tm
      ' Steel, precast concrete, timber and steel screw helices give 0.75; any other material
      ' value gives 1.
      Case Geo.TipoMatAttrito.Acciaio, Geo.TipoMatAttrito.ClsPrefabbricato, Geo.TipoMatAttrito.Legno, Geo.TipoMatAttrito.SpiraViteAcciaio
        Return 0.75
      Case Else
        Return 1.0
    End Select
  End Function

  Private Shared Function Mnc(ByVal t As GeoTerreno) As Integer
    ' 1 selects the friction-angle formula and 2 the undrained one. A missing soil, or any
    ' category other than coarse-grained, gives 2. CalcolaFs uses this same value both for the
    ' data check and for choosing the branch.
    If t IsNot Nothing AndAlso t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then Return 1
    Return 2
  End Function


  Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Solo i valori di questa quota sono azzerati: le altre quote della stessa portata restano.
    If dp.QcStratoInd(iqc) >= 0 Then
      For i As Integer = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = 0
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = 0
      Next
    End If
    Dim t As GeoTerreno = dp.QcStrato(iqc)
    ' The check runs after the clearing, so a failed check leaves this level at zero for every
    ' curve.
    If Not ControllaDatiPerQs(dp, ida, iqc, Mnc(t), orel, eer) Then Return False
    Dim d As GeoDatiPaloPortate.DatiQs = dp.Portate.QsDati(dp.QcStratoInd(iqc), ida)

    ' On liquefiable soil the method still succeeds, keeping the zeros written above.
    If Not dp.QcLiqOk(iqc) Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If

    Dim s1v As Double = dp.QcTensSigma1v(iqc)
    For k As Integer = 0 To d.CuNumero - 1
      Dim fsc, fst As Double
      ' Example for a bored cast-in-place shaft: K = 0.5, s'v = 100 and delta = fi = 30° give fsc
      ' = 0.5 × 100 × 0.577 ≈ 28.9.
      If Mnc(t) = 1 Then
        Dim fi As Double = t.Fi(k)
        If fsic.UsaFsTerreno Then fi = fsic.FsTerreno.FiCorretto(fi)
        fsc = CoeffSpinta(dp.Palo.Tipo) * s1v * Math.Tan(RapportoDeltaFi(dp.QcMatAttritoQsc(iqc)) * fi * Math.PI / 180.0)
        ' Tension uses the shaft material declared for tension, which may differ from the
        ' compression one, and is then scaled by QsCoeffTraz.
        fst = CoeffSpinta(dp.Palo.Tipo) * s1v * Math.Tan(RapportoDeltaFi(dp.QcMatAttritoQst(iqc)) * fi * Math.PI / 180.0) * fsic.QsCoeffTraz
      Else
        Dim su As Double = t.Su(k)
        ' The corrected su is used both to pick alfa and as the multiplier.
        If fsic.UsaFsTerreno Then su = fsic.FsTerreno.SuCorretto(su)
        fsc = Alfa(su, dp.Palo.Tipo) * su
        fst = fsc * fsic.QsCoeffTraz
      End If
      d.QcFsc(k, iqc) = fsc
      d.QcFst(k, iqc) = fst
    Next

    ' Only the compression values appear in the report.
    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("Secondo le raccomandazioni AGI l'attrito laterale vale ")
      For k As Integer = 0 To d.CuNumero - 1
        If k > 0 Then p.Inserisci(", ")
        p.Inserisci(d.QcFsc(k, iqc), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      Next
      p.Inserisci(".")
    End If

    Return True
  End Function

  Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' The curve origin comes from the soil of stratum ist, while CalcolaFs recomputes it from the
    ' soil at each calculation level.
    Dim ida As Integer = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.AGI, Mnc(dp.StTerreno(ist)), fsic, orel, eer)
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

    Dim ind As Geo.MCalIndicazione = Geo.MCalIndicazione.Indicato
    ' Highly organic soils, and any micropile, lower the rating to Cautela; every other loose soil
    ' is Indicato.
    If t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica OrElse dp.Palo.Tipo = Geo.ModEsecPalo.Micropalo Then ind = Geo.MCalIndicazione.Cautela
    GeoPalo.AggiungiTestoRelIdoneita(ind, rl)
    Return ind
  End Function

  ''' <summary>
  ''' No parameters to set: the coefficients depend only on pile type, shaft material and soil.
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Attrito laterale secondo le raccomandazioni AGI (1984) per i pali di fondazione."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    ' No parameters of its own, so no errors are ever added.
    Return 0
  End Function

  Public Overrides Function Clone() As GeoPaloMetQs
    Return New GeoPaloMetQsAgi(Me)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetQsAgi) Then Return False
    ' No fields of its own, so base equality plus the exact type decides.
    Return True
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetQsAgi")
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    ' No attributes of its own; only the base content is read.
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetQsAgi", _
      Sub(n As String, v As String)
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

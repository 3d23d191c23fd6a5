''' <summary>
''' Portata di base secondo Vesic (1977), con la teoria dell'espansione di cavità: qb = c Nc* +
''' s'm Ns*, con s'm = (1 + 2 K0)/3 s'v, Nc* = (Ns* - 1) cot fi e l'indice di rigidezza dal
''' modulo di taglio del terreno o, se non è definito, assegnato.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQbVesic
  Inherits GeoPaloMetQb

  ''' <summary>
  ''' Stiffness index that Qlim uses only when the soil at the calculation level has no positive
  ''' shear modulus. Imposta overwrites it, and Controlla reports any value of zero or less.
  ''' </summary>
  Private m_ir As Double = 100.0

  Public Overloads Shared Function Nome() As String
    Return "Vesic"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetQbVesic)
    MyBase.New(m)
    ' Copies the stiffness index on top of the base-class copy, so Clone returns an object that
    ' Equals accepts as equal.
    m_ir = m.m_ir
  End Sub

  ''' <summary>Indice di rigidezza usato quando il terreno non ha il modulo di taglio.</summary>
  Public Property IndiceRigidezza As Double
    Get
      Return m_ir
    End Get
    Set(ByVal value As Double)
      m_ir = value
    End Set
  End Property

  ''' <summary>
  ''' Fattore N-sigma* di Vesic (1977) per l'angolo fi in gradi e l'indice di rigidezza ridotto irr.
  ''' </summary>
  Public Shared Function NsVesic(ByVal fi As Double, ByVal irr As Double) As Double
    Dim f As Double = fi * Math.PI / 180.0
    Dim sf As Double = Math.Sin(f)
    ' The stiffness term raises irr, floored at 1, to the power 4 sin f / (3 (1 + sin f)). For fi
    ' = 0 every factor is 1 (3/3, exp(0), tan²45° and irr^0), so Ns* = 1 whatever irr is, and any
    ' irr below 1 acts as 1.
    Return 3.0 / (3.0 - sf) * Math.Exp((Math.PI / 2.0 - f) * Math.Tan(f)) * Math.Pow(Math.Tan(Math.PI / 4.0 + f / 2.0), 2) * _
           Math.Pow(Math.Max(irr, 1.0), 4.0 * sf / (3.0 * (1.0 + sf)))
  End Function


  ''' <summary>Portata di base unitaria della curva k alla quota di calcolo iqc.</summary>
  Private Function Qlim(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal k As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double
    ' t(k) is the cohesion of curve k and t.Fi(k) its friction angle in degrees. When soil factors
    ' are on, both are corrected first, so K0, the stiffness index and both bearing factors all
    ' use the corrected values.
    Dim t As GeoTerreno = dp.QcStrato(iqc)
    Dim fi As Double = t.Fi(k)
    Dim c As Double = t(k)
    If fsic.UsaFsTerreno Then
      fi = fsic.FsTerreno.FiCorretto(fi)
      c = fsic.FsTerreno.CoeCorretto(c)
    End If
    Dim s1v As Double = dp.QcTensSigma1v(iqc)
    ' Without a defined OCR the soil is treated as OCR = 1.
    Dim ocr As Double = 1.0
    If t.OCRDef Then ocr = t.OCR
    Dim k0 As Double = Geo.K0Jaky(fi, ocr, 0.5)
    ' Mean effective stress from the vertical one. With K0 = 0.5 and s'v = 100, sm = (1 + 2 ×
    ' 0.5)/3 × 100 ≈ 66.7.
    Dim sm As Double = (1.0 + 2.0 * k0) / 3.0 * s1v
    Dim ir As Double = m_ir
    ' A positive shear modulus replaces the stored index with G / (c + sm tan fi). The denominator
    ' is kept at least 1e-6, so zero cohesion with zero friction cannot divide by zero. Example: G
    ' = 10000, c = 0, sm = 100, fi = 30° gives 10000 / 57.7 ≈ 173.
    If t.ModG1Def AndAlso t.ModG1 > 0 Then ir = t.ModG1 / Math.Max(c + sm * Math.Tan(fi * Math.PI / 180.0), 0.000001)
    Dim ns As Double = NsVesic(fi, ir)
    Dim nc As Double = 0.0
    ' Nc* stays 0 for fi = 0, where cot fi is undefined. There Ns* = 1, so qb reduces to sm.
    If fi > 0 Then nc = (ns - 1.0) / Math.Tan(fi * Math.PI / 180.0)
    Return c * nc + sm * ns
  End Function

  ''' <summary>Origine delle curve di calcolo per il terreno alla quota iqc.</summary>
  Private Function Mnc(ByVal dp As GeoDatiPalo, ByVal iqc As Integer) As Integer
    ' Always 1, whatever the level iqc; the value goes to the base-class data checks as the curve
    ' origin.
    Return 1
  End Function

  ' Riempie le portate unitarie delle curve e ne scrive i valori nella relazione.
  Private Function CalcolaUnitarie(ByVal dp As GeoDatiPalo, ByVal d As GeoDatiPaloPortate.DatiQb, ByVal iqc As Integer, ByVal liq As Boolean, _
                                   ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
    ' liq is true when the soil is not liquefiable (QcMedLiqOk). Otherwise d keeps the values
    ' cleared by the caller, and the method still reports success.
    If Not liq Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If
    ' One unit capacity per curve, indexed 0 to CuNumero - 1, each computed independently by Qlim.
    For k As Integer = 0 To d.CuNumero - 1
      d(k) = Qlim(dp, iqc, k, fsic)
    Next
    If orel IsNot Nothing Then
      ' Report paragraph listing every curve value as a pressure, separated by commas and closed
      ' by a full stop.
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

  Protected Overrides Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Clearing d before the check means that an early False, or the liquefied branch of
    ' CalcolaUnitarie, leaves d cleared rather than holding an earlier result.
    Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QbDati(ida)
    d.AzzeraPortate()
    If Not ControllaDatiPerQb(dp, ida, Mnc(dp, dp.PaQc1), orel, eer) Then Return False
    ' Liquefaction is judged over the levels from PaQcZInfQb0 to PaQcZInfQb1, while the capacity
    ' itself uses the single level PaQc1.
    Return CalcolaUnitarie(dp, d, dp.PaQc1, dp.QcMedLiqOk(dp.PaQcZInfQb0, dp.PaQcZInfQb1), fsic, orel)
  End Function

  Protected Overrides Function CalcolaPlaac(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Same sequence as CalcolaPl, but for annular enlargement iaac, with its own data slot and
    ' levels.
    Dim d As GeoDatiPaloPortate.DatiQb = dp.Portate.QaacDati(iaac, ida)
    d.AzzeraPortate()
    If Not ControllaDatiPerQaac(dp, ida, iaac, Mnc(dp, dp.QaacQc(iaac)), orel, eer) Then Return False
    Return CalcolaUnitarie(dp, d, dp.QaacQc(iaac), dp.QcMedLiqOk(dp.QaacQcQb0(iaac), dp.QaacQcQb1(iaac)), fsic, orel)
  End Function

  Public Overrides Function CalcolaQb(ByVal dp As GeoDatiPalo, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' A negative level index means no soil at the pile base. Mnc, the data check and Qlim all need
    ' that level, so the calculation stops before any of them.
    If dp.PaQc1 < 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota di base del palo", orel, eer)
      Return False
    End If
    ' Three base-class steps run in fixed order. A negative ida, or False from step 2, ends the
    ' chain before step 3.
    Dim ida As Integer = CalcolaQbConAreaBase1(dp, Geo.MCalPaloQb.Vesic, Mnc(dp, dp.PaQc1), fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaQbConAreaBase2(dp, ida, fsic, orel, eer) Then Return False
    Return CalcolaQbConAreaBase3(dp, ida, fsic, orel, eer)
  End Function

  Public Overrides Function CalcolaQaac(ByVal dp As GeoDatiPalo, ByVal iaac As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    If dp.QaacQc(iaac) < 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota dell'allargamento anulare", orel, eer)
      Return False
    End If
    Dim ida As Integer = CalcolaQaacConAreaBase1(dp, iaac, Geo.MCalPaloQb.Vesic, Mnc(dp, dp.QaacQc(iaac)), fsic, orel, eer)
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
    ' Only loose soils are accepted: coarse-grained ones are rated Indicato and all other loose
    ' soils Cautela.
    If t.Tipo <> Geo.TipoTerreno.Terreno Then
      GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    Dim ind As Geo.MCalIndicazione = Geo.MCalIndicazione.Cautela
    If t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then ind = Geo.MCalIndicazione.Indicato
    GeoPalo.AggiungiTestoRelIdoneita(ind, rl)
    Return ind
  End Function

  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    ' The index becomes the Util.CalcolaLivello value for bounds 50 and 200 at level liv,
    ' replacing any value set through IndiceRigidezza.
    m_ir = Util.CalcolaLivello(50.0, 200.0, liv)
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    ' ns true gives the bare name; false gives the sentence form Metodo "Vesic".
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Portata di base con la teoria dell'espansione di cavità di Vesic (1977)."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    ' Returns how many errors this check added to aee, measured as the difference from the count
    ' on entry.
    Dim n0 As Integer = aee.NumeroErrori
    If m_ir <= 0 Then aee.ErroreNumeroOltreLimiteInf("Indice di rigidezza non valido.", m_ir, 0.0, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetQb
    Return New GeoPaloMetQbVesic(Me)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' Base equality and the exact type are tested first, so the cast below cannot fail.
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetQbVesic) Then Return False
    Dim o As GeoPaloMetQbVesic = CType(obj, GeoPaloMetQbVesic)
    Return m_ir = o.m_ir
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetQbVesic")
    ' The ir attribute is written before the base content, and ConvertiDaXml reads it back under
    ' the same name.
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "ir", m_ir)
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetQbVesic", _
      Sub(n As String, v As String)
        ' Attributes other than ir are ignored; the base content is read by the second lambda.
        Select Case n
          Case "ir" : m_ir = XmlConvert.ToDouble(v)
        End Select
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

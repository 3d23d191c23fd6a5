Imports System.Xml

''' <summary>
''' Algoritmo di calcolo della portata laterale.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public MustInherit Class GeoPaloMetQs
  Implements ICloneable, IErrAutoDiagnosi, IXmlConvertibile


  ''' <summary>
  ''' Calcola i valori di Fsc e Fst con riferimento a terreni incoerenti (se c'è sia coesione che attrito) o coerenti (attrito assente, solo coesione) ovvero non liquefacibili (e presente sia coesione che attrito).
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ida">Indice della portata da calcolare.</param>
  ''' <param name="iqc">Indice del terreno di riferimento lungo Qc.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso.</param>
  ''' <param name="orel">Opzioni di relazione.</param>
  ''' <param name="eer">Ascoltatore aggiunto agli errori.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected MustOverride Overloads Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean


  ''' <summary>
  ''' Calcola la portata laterale.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui calcolare.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso.</param>
  ''' <param name="orel">Opzioni di relazione.</param>
  ''' <param name="eer">Ascoltatore aggiunto agli errori.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public MustOverride Overloads Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean


  ''' <summary>
  ''' Imposta tutti i coeffcienti di seletività in base al livello richiesto.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato in cui è presente il terreno.</param>
  ''' <param name="liv">Livello da impostare.</param>
  Public MustOverride Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)


  Public Sub New()
  End Sub


  Public Sub New(ByVal m As GeoPaloMetQs)
  End Sub


  ''' <summary>
  ''' Prepara il calcolo della portata laterale: controlla i dati, aggiunge la portata e compila l'introduzione della relazione.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui calcolare.</param>
  ''' <param name="mc">Metodo di calcolo.</param>
  ''' <param name="mnc">Metodo di calcolo.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso.</param>
  ''' <param name="orel">Opzioni di relazione.</param>
  ''' <param name="eer">Ascoltatore aggiunto agli errori.</param>
  ''' <returns>L'indice della portata aggiunta, -1 in caso di errore.</returns>
  ''' <remarks></remarks>
  Protected Function CalcolaQsConSommaFs1(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal mc As Geo.MCalPaloQs, ByVal mnc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Integer
    ' First of the three steps that CalcolaQs overrides run in order. It writes the report
    ' header, checks that the pile crosses the layer and that the data needed by mnc exist, then
    ' registers an empty capacity entry. It returns that entry's index for steps 2 and 3, or -1
    ' after writing the reason to the report.
    Dim ida As Integer, iz0 As Integer, iz1 As Integer, ncu As Integer, ncd As Integer
    Dim t As GeoTerreno

    ' The method line is written before any check, so a layer that fails still names the method
    ' in the report.
    If orel IsNot Nothing Then
      Dim pm As New RelEParagrafo(orel.Relazione)
      pm.Inserisci("Metodo ")
      GeoPalo.AggiungiTestoMetodo(Nome(True), pm, True)
      pm.Inserisci(" per il calcolo della portata laterale.")
    End If

    ' iz0 and iz1 receive the depth indices of the shaft inside the layer. When it returns
    ' False, no capacity entry is added and nothing is computed for this layer.
    If Not dp.StIndiciPaloFusto(ist, iz0, iz1) Then
      If orel IsNot Nothing Then
        With New RelEParagrafo(orel.Relazione)
          .Inserisci("Questo strato di terreno non è attraversato dal palo.")
        End With
      End If
      Return -1
    End If

    t = dp.StTerreno(ist)
    If t Is Nothing Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente in questo strato", orel, eer)
      Return -1
    End If

    ' mnc picks the source of the curve count. 0 gives a single curve, 1 gives cohesion-friction
    ' pairs, 2 undrained strengths, 3 SPT tests, 4 CPT tests and 5 unconfined compression
    ' values. Any other value leaves ncu at 0.
    ncu = 0
    Select Case mnc
      Case 0
        ncu = 1
      Case 1
        ' Only complete pairs count. For example, 3 cohesion values and 2 friction angles give 2
        ' curves, and the extra cohesion value is unused.
        ncu = Math.Min(t.CoeNumero, t.FiNumero)
        If ncu <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio, necessarie per il calcolo.")
            End With
          End If
          Return -1
        End If
      Case 2
        ncu = t.SuNumero
        If ncu <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definiti valori di resistenza al taglio non drenata, necessari per il calcolo.")
            End With
          End If
          Return -1
        End If
      Case 3
        ncu = dp.ProvaSPTNumero
        If ncu <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definite prove SPT, necessarie per il calcolo.")
            End With
          End If
          Return -1
        End If
      Case 4
        ncu = dp.ProvaCPTNumero
        If ncu <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definite prove CPT, necessarie per il calcolo.")
            End With
          End If
          Return -1
        End If
      Case 5
        ncu = t.QuNumero
        If ncu <= 0 Then
          If orel IsNot Nothing Then
            With New RelEParagrafo(orel.Relazione)
              .Inserisci("Non sono definiti valori di resistenza a compressione monoassiale, necessari per il calcolo.")
            End With
          End If
          Return -1
        End If
    End Select

    ' With more than one measured curve, one extra averaged curve is reserved. Step 2 stores it
    ' at index ncu, after the measured ones. A single curve gets no average and is used directly
    ' by step 3.
    ncd = 0
    If ncu > 1 Then ncd = 1
    ida = dp.Portate.QsAggiungi(ist, mc, ncu, ncd, False)
    ' The capacities of the new entry are zeroed before steps 2 and 3 fill them.
    If ida >= 0 Then dp.Portate.QsDati(ist, ida).AzzeraPortate()

    If orel IsNot Nothing Then
      Dim izm As Integer
      Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
      ' Integer division gives the middle depth index. For example, iz0 = 4 and iz1 = 9 give izm
      ' = 6.
      izm = (iz1 + iz0) \ 2
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("Il palo attraversa questo strato da quota ")
      p.Inserisci(dp.QcZ(iz0).Coordinata, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, ot)
      p.Inserisci(" a quota ")
      p.Inserisci(dp.QcZ(iz1).Coordinata, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, ot)
      p.Inserisci(". Segue il calcolo alla quota intermedia di ")
      p.Inserisci(dp.QcZ(izm).Coordinata, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, ot)
      p.Inserisci(".")
      ' This evaluation only writes the sample calculation into the report. Step 2 recomputes
      ' every depth of the entry with eer and without the report, so the values stored here are
      ' overwritten.
      CalcolaFs(dp, ida, izm, fsic, orel, Err.PattumieraErroriEsteso)
    End If

    Return ida
  End Function


  ''' <summary>
  ''' Calcola i valori di Fs alle varie quote e i valori medi, quindi integra la portata laterale lungo il fusto del palo.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui è attestato il palo.</param>
  ''' <param name="ida">Indice della portata laterale di cui calcolare i coefficienti.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso.</param>
  ''' <param name="orel">Opzioni di relazione.</param>
  ''' <param name="eer">Ascoltatore aggiunto agli errori.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Function CalcolaQsConSommaFs2(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Second step: the unit friction at every depth index from iq0 to iq1, the averaged curve,
    ' then the integral along the shaft for each curve.
    Dim iq0 As Integer = dp.Portate.QsDati(ist, ida).QcIndice0
    Dim iq1 As Integer = dp.Portate.QsDati(ist, ida).QcIndice1
    Dim icm As Integer
    Dim d0c, d1c, d0t, d1t, fs0c, fs1c, fs0t, fs1t As Double
    Dim sqc, sqt, dz As Double
    Dim slc, slt, dqc, dqt, fsmc, fsmt As Double

    ' The report is passed as Nothing, so the per-depth calculation adds no text. The first
    ' failing depth stops the whole step.
    For iq As Integer = iq0 To iq1
      If Not CalcolaFs(dp, ida, iq, fsic, Nothing, eer) Then Return False
    Next

    ' The mobilisation values must be set on the measured curves before the averaging below
    ' reads them.
    If Not CalcolaSDMobil(dp, ida, ist, fsic) Then Return False

    ' The average exists only when step 1 reserved it (CdNumero > 0). It sits at index CuNumero.
    If dp.Portate.QsDati(ist, ida).CuNumero > 0 AndAlso dp.Portate.QsDati(ist, ida).CdNumero > 0 Then
      icm = dp.Portate.QsDati(ist, ida).CuNumero
      For iq As Integer = iq0 To iq1
        dp.Portate.QsDati(ist, ida).QcFsc(icm, iq) = 0.0R
        dp.Portate.QsDati(ist, ida).QcFst(icm, iq) = 0.0R
        ' Arithmetic mean over the measured curves at the same depth. For example, Fsc of 10, 20
        ' and 30 at one depth gives 20 in the averaged curve.
        For icu As Integer = 0 To dp.Portate.QsDati(ist, ida).CuNumero - 1
          dp.Portate.QsDati(ist, ida).QcFsc(icm, iq) += dp.Portate.QsDati(ist, ida).QcFsc(icu, iq)
          dp.Portate.QsDati(ist, ida).QcFst(icm, iq) += dp.Portate.QsDati(ist, ida).QcFst(icu, iq)
        Next
        dp.Portate.QsDati(ist, ida).QcFsc(icm, iq) /= dp.Portate.QsDati(ist, ida).CuNumero
        dp.Portate.QsDati(ist, ida).QcFst(icm, iq) /= dp.Portate.QsDati(ist, ida).CuNumero
      Next

      ' The averaged curve receives the mean of the measured mobilisation values, so equal
      ' inputs give the same value back.
      dp.Portate.QsDati(ist, ida).SDc(icm) = 0.0R
      dp.Portate.QsDati(ist, ida).SDt(icm) = 0.0R
      For icu As Integer = 0 To dp.Portate.QsDati(ist, ida).CuNumero - 1
        dp.Portate.QsDati(ist, ida).SDc(icm) += dp.Portate.QsDati(ist, ida).SDc(icu)
        dp.Portate.QsDati(ist, ida).SDt(icm) += dp.Portate.QsDati(ist, ida).SDt(icu)
      Next
      dp.Portate.QsDati(ist, ida).SDc(icm) /= dp.Portate.QsDati(ist, ida).CuNumero
      dp.Portate.QsDati(ist, ida).SDt(icm) /= dp.Portate.QsDati(ist, ida).CuNumero
    End If

    ' The loop covers the measured curves plus the averaged one, if present.
    For ic As Integer = 0 To dp.Portate.QsDati(ist, ida).CuNumero + dp.Portate.QsDati(ist, ida).CdNumero - 1
      sqc = 0.0R
      sqt = 0.0R
      d0c = dp.QcDiamPaloQsc(iq0)
      d1c = 0.0R
      d0t = dp.QcDiamPaloQst(iq0)
      d1t = 0.0R
      fs0c = dp.Portate.QsDati(ist, ida).QcFsc(ic, iq0)
      fs1c = 0.0R
      fs0t = dp.Portate.QsDati(ist, ida).QcFst(ic, iq0)
      fs1t = 0.0R
      For iq As Integer = iq0 + 1 To iq1
        d1c = dp.QcDiamPaloQsc(iq)
        d1t = dp.QcDiamPaloQst(iq)
        fs1c = dp.Portate.QsDati(ist, ida).QcFsc(ic, iq)
        fs1t = dp.Portate.QsDati(ist, ida).QcFst(ic, iq)
        ' Coordinates decrease with the index, so going down the shaft gives a positive dz. A
        ' zero or negative step adds nothing.
        dz = dp.QcZ(iq - 1).Coordinata - dp.QcZ(iq).Coordinata
        If dz > Double.Epsilon Then
          ' Trapezoidal rule: the lateral area of the segment uses the mean diameter, and the
          ' friction is the mean of its two ends. For example, diameters of 0.6 and 0.6, dz = 2,
          ' and Fs of 40 and 60 give an area of about 3.77 and a contribution of about 188.5.
          slc = 0.5 * (d0c + d1c) * Math.PI * dz
          slt = 0.5 * (d0t + d1t) * Math.PI * dz
          fsmc = 0.5 * (fs0c + fs1c)
          fsmt = 0.5 * (fs0t + fs1t)
          dqc = fsmc * slc
          dqt = fsmt * slt
          sqc += dqc
          sqt += dqt
        End If
        ' The end values become the start of the next segment, even when a segment was skipped.
        ' Each depth is therefore read once.
        d0c = d1c
        d0t = d1t
        fs0c = fs1c
        fs0t = fs1t
      Next
      ' When iq0 equals iq1, no segment exists and both capacities stay 0.
      dp.Portate.QsDati(ist, ida).Qsc(ic) = sqc
      dp.Portate.QsDati(ist, ida).Qst(ic) = sqt
    Next

    Return True
  End Function


  ''' <summary>
  ''' Applica i coefficienti di sicurezza alle portate di resistenza laterale, calcola le portate di calcolo e compila la relazione di calcolo.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui calcolare.</param>
  ''' <param name="ida">Indice della portata laterale di cui calcolare i coefficienti.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso (meglio se completi).</param>
  ''' <param name="orel">Opzioni di relazione.</param>
  ''' <param name="eer">Ascoltatore aggiunto agli errori.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Function CalcolaQsConSommaFs3(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' The coefficients are reset to neutral values (no index, factor 1) before the checks. A
    ' call that fails here leaves nothing from an earlier run.
    dp.Portate.QsDati(ist, ida).IndiceCuC = -1
    dp.Portate.QsDati(ist, ida).CoeffCuCProve = 1.0R
    dp.Portate.QsDati(ist, ida).CoeffCuCPalo = 1.0R
    dp.Portate.QsDati(ist, ida).IndiceCuT = -1
    dp.Portate.QsDati(ist, ida).CoeffCuTProve = 1.0R
    dp.Portate.QsDati(ist, ida).CoeffCuTPalo = 1.0R

    ' Step 2 must have filled at least one curve.
    If dp.Portate.QsDati(ist, ida).CuNumero <= 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "Non è stato eseguito il calcolo", orel, eer)
      Return False
    End If
    ' With several curves, the averaged curve is required by the choice between minimum and
    ' mean.
    If dp.Portate.QsDati(ist, ida).CuNumero > 1 AndAlso dp.Portate.QsDati(ist, ida).CdNumero <= 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "Non sono stati calcolati i valori medi", orel, eer)
      Return False
    End If

    Dim cfc, cft, xmed, xmin As Double
    Dim icc, ict As Integer
    ' Test-based factors depend on the number of curves. At least one pair must be defined,
    ' otherwise the step fails.
    If fsic.UsaFsProve Then
      If fsic.FsProve.NumeroCoppie <= 0 Then
        GeoPalo.SegnalaErroreRelMsg(Nome(True), "Coefficienti di sicurezza non definiti", orel, eer)
        Return False
      End If
      If dp.Portate.QsDati(ist, ida).CuNumero = 1 Then
        fsic.FsProve.CalcolaCsi(1, xmin, xmed)
      Else
        fsic.FsProve.CalcolaCsi(dp.Portate.QsDati(ist, ida).CuNumero, xmin, xmed)
      End If
      GeoPalo.CercaIndiceQs(dp, ist, ida, xmin, xmed, icc, cfc, ict, cft)
      dp.Portate.QsDati(ist, ida).IndiceCuC = icc
      dp.Portate.QsDati(ist, ida).CoeffCuCProve = cfc
      dp.Portate.QsDati(ist, ida).IndiceCuT = ict
      dp.Portate.QsDati(ist, ida).CoeffCuTProve = cft
    Else
      ' Without test-based factors, both factors are 1, so CercaIndiceQs still selects a curve
      ' but does not reduce it.
      xmin = 1.0R
      xmed = 1.0R
      GeoPalo.CercaIndiceQs(dp, ist, ida, xmin, xmed, icc, cfc, ict, cft)
      dp.Portate.QsDati(ist, ida).IndiceCuC = icc
      dp.Portate.QsDati(ist, ida).CoeffCuCProve = cfc
      dp.Portate.QsDati(ist, ida).IndiceCuT = ict
      dp.Portate.QsDati(ist, ida).CoeffCuTProve = cft
    End If

    ' Without pile factors, the pile coefficients keep the value 1 set above.
    If fsic.UsaFsPalo Then
      dp.Portate.QsDati(ist, ida).CoeffCuCPalo = fsic.FsPalo.GammaS(dp.Palo.Tipo)
      dp.Portate.QsDati(ist, ida).CoeffCuTPalo = fsic.FsPalo.GammaSt(dp.Palo.Tipo)
    End If

    If orel IsNot Nothing Then
      Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
      Dim qdc, qdt As Double
      Dim p As New RelEParagrafo(orel.Relazione)
      Dim sdmc, sdmt As Double

      If fsic.UsaFsProve Then
        If dp.Portate.QsDati(ist, ida).CuNumero = 1 Then
          p.Inserisci("La portata laterale calcolata vale ")
          p.Inserisci(dp.Portate.QsDati(ist, ida).Qsc(0), UMisConvenzioni.Tipologia.Forza, orel.UMConvenzioni, ot)
          p.Inserisci(" (")
          p.Inserisci(dp.Portate.QsDati(ist, ida).Qst(0), UMisConvenzioni.Tipologia.Forza, orel.UMConvenzioni, ot)
          p.Inserisci(")")
          ' With a single curve, a factor is mentioned only when both differ from 1. The larger
          ' of the two is shown.
          If xmin <> 1.0R AndAlso xmed <> 1.0R Then
            p.Inserisci(". Si applica ")
            p.Inserisci("x", RelStileTes.RelCarTipo.Greco)
            If xmin > xmed Then
              p.Inserisci("min", RelStileTes.RelPosTesto.Pedice)
              p.Inserisci(String.Format("={0:N2}", xmin))
            Else
              p.Inserisci("med", RelStileTes.RelPosTesto.Pedice)
              p.Inserisci(String.Format("={0:N2}", xmed))
            End If
          End If
        Else
          p.Inserisci("Le portate laterali calcolate sono ")
          For icu As Integer = 0 To dp.Portate.QsDati(ist, ida).CuNumero - 1
            If icu > 0 Then p.Inserisci(", ")
            p.Inserisci(dp.Portate.QsDati(ist, ida).Qsc(icu), UMisConvenzioni.Tipologia.Forza, orel.UMConvenzioni, ot.OpzioniNumero)
            p.Inserisci(" (")
            p.Inserisci(dp.Portate.QsDati(ist, ida).Qst(icu), UMisConvenzioni.Tipologia.Forza, orel.UMConvenzioni, ot)
            p.Inserisci(")")
          Next
          p.Inserisci(". Si sceglie il valore minore tra la portata minima e la portata media, applicando ")
          p.Inserisci("x", RelStileTes.RelCarTipo.Greco)
          p.Inserisci("min", RelStileTes.RelPosTesto.Pedice)
          p.Inserisci(String.Format("={0:N2}", xmin))
          p.Inserisci(" e ")
          p.Inserisci("x", RelStileTes.RelCarTipo.Greco)
          p.Inserisci("med", RelStileTes.RelPosTesto.Pedice)
          p.Inserisci(String.Format("={0:N2}", xmed))
        End If
      End If

      If fsic.UsaFsPalo Then
        p.Inserisci(". Si applicano ")
        p.Inserisci("g", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(String.Format("={0:N2} e ", fsic.FsPalo.GammaS(dp.Palo.Tipo)))
        p.Inserisci("g", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("st", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(String.Format("={0:N2}", fsic.FsPalo.GammaSt(dp.Palo.Tipo)))
        p.Inserisci(". ")
      End If

      p.Inserisci("Portate di calcolo: ")
      ' The design value divides the capacity by the coefficient. For example, 500 / 1.25 gives
      ' 400.
      qdc = dp.Portate.QsDati(ist, ida).Qsc / dp.Portate.QsDati(ist, ida).CoeffCuC
      sdmc = dp.Portate.QsDati(ist, ida).SDc
      qdt = dp.Portate.QsDati(ist, ida).Qst / dp.Portate.QsDati(ist, ida).CoeffCuT
      sdmt = dp.Portate.QsDati(ist, ida).SDt
      GeoPalo.AggiungiTestoQs(qdc, sdmc, qdt, sdmt, orel.UMConvenzioni, p, False, True)
    End If

    Return True
  End Function


  ''' <summary>
  ''' Calcola la portata laterale.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui calcolare.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso.</param>
  ''' <param name="orel">Opzioni di relazione.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
    ' Uses Err.PattumieraErroriEsteso as the listener.
    Return CalcolaQs(dp, ist, fsic, orel, Err.PattumieraErroriEsteso)
  End Function


  ''' <summary>
  ''' Nome dell'algoritmo.
  ''' </summary>
  ''' <param name="ns">False per formato "Metodo <cite>XXX</cite>", <cite>XXX</cite> altrimenti.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public MustOverride Function Nome(ByVal ns As Boolean) As String


  ''' <summary>
  ''' Descrizione dell'algoritmo.
  ''' </summary>
  ''' <param name="ino">False per formato "...", "Metodo <cite>XXX</cite>. ..." altrimenti.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public MustOverride Function Descrizione(ByVal ino As Boolean) As String


  ''' <summary>
  ''' Calcola il valore di Fs in trazione da quello in compressione ipotizzando che sia nullo nel caso di terreno liquefacibile.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ida">Indice della portata da calcolare.</param>
  ''' <param name="iqc">Indice del terreno di riferimento lungo Qc.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso.</param>
  ''' <param name="orel">Opzioni di relazione.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Overloads Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
    ' Uses Err.PattumieraErroriEsteso as the listener.
    Return CalcolaFs(dp, ida, iqc, fsic, orel, Err.PattumieraErroriEsteso)
  End Function


#Region "Validità, precondizioni e postcondizioni"

  ''' <summary>
  ''' Controlla che siano consistenti i parametri (separatamente non sono significativi).
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ida">Indice della portata da calcolare.</param>
  ''' <param name="iqc">Indice del terreno di riferimento lungo Qc.</param>
  ''' <param name="mnc">Metodo di calcolo.</param>
  ''' <param name="orel">Opzioni di relazione.</param>
  ''' <param name="eer">Ascoltatore aggiunto agli errori.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Function ControllaDatiPerQs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal mnc As Integer, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' iqc must be a depth index with soil defined there.
    If iqc < 0 OrElse dp.QcStrato(iqc) Is Nothing Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota indicata", orel, eer)
      Return False
    End If

    Dim ncu As Integer
    Dim t As GeoTerreno = dp.QcStrato(iqc)
    ncu = 0
    ' This mapping must match the one in CalcolaQsConSommaFs1, otherwise valid entries would be
    ' rejected.
    Select Case mnc
      Case 0
        ncu = 1
      Case 1
        ncu = Math.Min(t.CoeNumero, t.FiNumero)
      Case 2
        ncu = t.SuNumero
      Case 3
        ncu = dp.ProvaSPTNumero
      Case 4
        ncu = dp.ProvaCPTNumero
      Case 5
        ncu = t.QuNumero
    End Select

    ' The entry of the layer at this depth must hold exactly ncu measured curves. An unknown mnc
    ' gives 0 and always fails.
    If ncu <= 0 OrElse dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero <> ncu Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "numero di curve di calcolo errato", orel, eer)
      Return False
    End If
    Return True
  End Function


  ''' <summary>
  ''' Imposta i coefficienti di mobilitazione in base al tipo di terreno e al tipo di palo.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui è presente il palo.</param>
  ''' <param name="ida">Indice della portata da calcolare.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso (meglio se completi).</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Function CalcolaSDMobil(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Boolean
    ' Uses Err.PattumieraErroriEsteso as the listener.
    Return CalcolaSDMobil(dp, ida, ist, fsic, Err.PattumieraErroriEsteso)
  End Function

#End Region


#Region "Selettività"

  ''' <summary>
  ''' Verifica se l'algoritmo è indicato per il calcolo dipendentemente dal terreno nella configurazione data.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui calcolare.</param>
  ''' <param name="cdd">True se il palo è circondato, False per un singolo palo.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean) As Geo.MCalIndicazione
    ' Passes Nothing as rl.
    Return Indicato(dp, ist, cdd, Nothing)
  End Function


  ''' <summary>
  ''' Imposta i coefficienti di mobilitazione in base al tipo di terreno e al tipo di palo.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui è presente il palo.</param>
  ''' <param name="ida">Indice della portata da calcolare.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso (meglio se completi).</param>
  ''' <param name="eer">Ascoltatore aggiunto agli errori.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Overridable Function CalcolaSDMobil(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' The value stays 0 when the layer has no soil, or when its type or category is not one of
    ' the cases below.
    Dim csdm As Double = 0.0R
    If dp.StTerreno(ist) IsNot Nothing Then
      Select Case dp.StTerreno(ist).Tipo
        Case Geo.TipoTerreno.Terreno
          Select Case dp.StTerreno(ist).ClasseTerreno.Categoria
            Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
              csdm = fsic.SDsMobilNon(dp.Palo.Tipo)
            Case GeoClasseTerreno.SUCategoria.TerraAGranaFine, GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica
              csdm = fsic.SDsMobilCoe(dp.Palo.Tipo)
          End Select
        Case Geo.TipoTerreno.Roccia
          csdm = fsic.SDsMobilRoc(dp.Palo.Tipo)
      End Select
    End If

    ' One value serves compression and tension and every measured curve. The averaged curve gets
    ' its value in step 2.
    For i = 0 To dp.Portate.QsDati(ist, ida).CuNumero - 1
      dp.Portate.QsDati(ist, ida).SDc(i) = csdm
      dp.Portate.QsDati(ist, ida).SDt(i) = csdm
    Next

    Return True
  End Function


  ''' <summary>
  ''' Verifica se l'algoritmo è indicato per il calcolo dipendentemente dal terreno nella configurazione data.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui calcolare.</param>
  ''' <param name="cdd">True se il palo è circondato, False per un singolo palo.</param>
  ''' <param name="rl">Relazione in cui inserire le indicazioni, in aggiunta se Nothing.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    ' The base default is NonIndicato. Subclasses override it.
    Return Geo.MCalIndicazione.NonIndicato
  End Function

#End Region


#Region "Terreni da coinvolgere"

#End Region


#Region "ICloneable"

  Public MustOverride Function Clone() As GeoPaloMetQs


  Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
    Return Clone()
  End Function

#End Region


#Region "Equals"

  ''' <summary>
  ''' The base holds no fields, so any two GeoPaloMetQs instances compare equal here. Subclasses
  ''' add their own type check.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If obj Is Nothing Then Return False
    If Not (TypeOf obj Is GeoPaloMetQs) Then Return False
    Return True
  End Function


  ''' <summary>
  ''' A Nothing left operand equals only a Nothing right operand.
  ''' </summary>
  Public Overloads Shared Operator =(ByVal a As GeoPaloMetQs, ByVal b As GeoPaloMetQs) As Boolean
    If a Is Nothing Then Return b Is Nothing
    Return a.Equals(b)
  End Operator


  Public Overloads Shared Operator <>(ByVal a As GeoPaloMetQs, ByVal b As GeoPaloMetQs) As Boolean
    Return Not (a = b)
  End Operator

#End Region


#Region "Metodi di conversione in XML"

  ''' <summary>
  ''' Conversione in XML.
  ''' </summary>
  ''' <param name="wrt">Writer da utilizzare per la conversione.</param>
  ''' <param name="ns_uri">URI del namespace da non dichiarare.</param>
  ''' <remarks></remarks>
  Public Overridable Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    ' This element is empty apart from its version attribute. A subclass writes it nested inside
    ' its own element.
    wrt.WriteStartElement("GeoPaloMetQs", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    wrt.WriteEndElement()
  End Sub


  ''' <summary>
  ''' Conversione da XML.
  ''' </summary>
  ''' <param name="rdr">Reader da utilizzare per la conversione.</param>
  ''' <param name="ns_uri">URI del namespace da presupporre.</param>
  ''' <remarks></remarks>
  Public Overridable Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    ' The reader must be on the element itself. versione must be its first attribute, otherwise
    ' the read is rejected even when the attribute is present later.
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQs" Then Throw New ErrXmlConvNomeElementoException("GeoPaloMetQs", rdr.LocalName)

    If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQs", "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloMetQs", rdr.Value)

    ' Moves past the whole element so that the caller continues after it.
    rdr.Skip()
  End Sub


  ''' <summary>
  ''' Nome dell'elemento che rappresenta questa classe in XML.
  ''' </summary>
  ''' <param name="ns_prefix">Prefisso al namespace.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    If String.IsNullOrEmpty(ns_prefix) Then
      Return "GeoPaloMetQs"
    Else
      Return ns_prefix & ":GeoPaloMetQs"
    End If
  End Function

#End Region


#Region "Metodi di conversione per il controllo di validità"

  ''' <summary>
  ''' Controlla la validità dell'oggetto.
  ''' </summary>
  ''' <param name="aee">Dove inserire gli errori.</param>
  ''' <returns>Il numero di errori.</returns>
  Public MustOverride Overloads Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla


  ''' <summary>
  ''' Controlla la validità dell'oggetto.
  ''' </summary>
  ''' <returns>Il numero di errori.</returns>
  Public Overloads Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
    ' Returns the count from the overload, using a new ErrAscoltaEccezione listener.
    Dim aee As New ErrAscoltaEccezione(Nothing, False)
    Return Controlla(aee)
  End Function

#End Region


End Class
